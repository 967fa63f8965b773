' Builds the page header and footer shared by the controller's MigraDoc reports, and holds the
' controller's default display unit for each physical quantity, with IDisposable support.
' DefineHeaderAndFooter appends a section and gives its odd-page and even-page headers and footers
' copies of the same two tables. Each DefaultUnit property reads and writes one m-prefixed field.
' RestoreDefaultUnitsSetting refills those fields from the stored settings, and DefaultUnits turns
' the fields' current unit symbols into a lookup keyed by unit type. The fields read by
' DefaultUnits must hold objects, for example after RestoreDefaultUnitsSetting has run, or reading
' CurrentUnitSymbol on Nothing throws.
Imports System.ComponentModel
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Units

Imports MigraDocCore.DocumentObjectModel
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework
Partial Public Class MainController
    Inherits BaseMainController
    Implements IDisposable

#Region " IDisposable Support "
#Region " IDisposable Support "
    'Do not change or add Overridable to these methods.
    'Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean).
        Dispose(True)
        ' Dispose(True) runs the cleanup first. SuppressFinalize then tells the garbage collector
        ' not to run a finalizer on this object, because its resources have already been released.
        GC.SuppressFinalize(Me)
    End Sub


#End Region
#End Region
#Region "Reporting"

    ''' <summary>
    ''' Adds one new section to the document and fills its header and footer. The header is a
    ''' two-row table: the tool name and version with the open file name, then a caption above a
    ''' dark-grey rule. The footer is a three-cell table: a caption, the date for complete reports,
    ''' and "page / pages". Body content added to this section afterwards sits between the two.
    ''' </summary>
    Private Function DefineHeaderAndFooter(ByRef Document As Document, ReportType As enumReportType) As Document
        ' Everything below is attached to this section only. The new section is appended after any
        ' sections the document already has.
        Dim lsection As Section = Document.AddSection()
        ' With odd and even pages split, MigraDoc uses Primary for odd pages and EvenPage for even
        ' pages. Both are filled with the same tables further down; if EvenPage were left empty,
        ' every second page would print without a header or footer.
        lsection.PageSetup.OddAndEvenPagesHeaderFooter = True

        ' The page field in the footer counts from 1 on the first page of this section.
        lsection.PageSetup.StartingNumber = 1

        'Define composition of header - will be inserted on every page
        Dim ldocBorder As New Border()
        ' This one border object is reused for the rule under the header and the rule above the
        ' footer. Each use takes a clone, so the two stay independent.
        ldocBorder.Style = BorderStyle.Single
        ldocBorder.Color = Colors.DarkGray
        ldocBorder.Width = Unit.FromMillimeter(1)

        'Define Header
        Dim ltblHeader As New MigraDocCore.DocumentObjectModel.Tables.Table()
        ltblHeader.Style = "Header and footer"
        ' The column widths of 10 cm and 6 cm add up to 16 cm. That matches the footer's 6 + 4 + 6
        ' = 16 cm, so both tables span the same width.
        ltblHeader.AddColumn(Unit.FromCentimeter(10))
        ltblHeader.AddColumn(Unit.FromCentimeter(6))

        Dim lrowHeader1 As MigraDocCore.DocumentObjectModel.Tables.Row = ltblHeader.AddRow()
        Dim lcellHeader As MigraDocCore.DocumentObjectModel.Tables.Cell = lrowHeader1.Cells(0)
        ' Gives text of the form "<tool name> - <label> <version>". The version is the
        ' application's four-part assembly version string, for example Major.Minor.Build.Revision.
        lcellHeader.AddParagraph(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_IHRTOOL) & " - " + String.Format(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(129) & " {0}", My.Application.Info.Version.ToString()))

        lcellHeader = lrowHeader1.Cells(1)

        ' The file name is shown only when a default file path is set. Otherwise the right-hand
        ' cell stays empty, and the row keeps the height of the left cell.
        If (Not IsNullOrEmptyString(mstrDefaultFilePath)) = True Then
            lcellHeader.AddParagraph(ExtractFileName(mstrDefaultFilePath))
        End If

        ' Right alignment pushes the file name against the right margin, opposite the title in the
        ' left column.
        lcellHeader.Format.Alignment = ParagraphAlignment.Right

        Dim lrowHeader2 As MigraDocCore.DocumentObjectModel.Tables.Row = ltblHeader.AddRow()
        lcellHeader = lrowHeader2.Cells(0)
        ' The second header row uses only its left cell. The right cell is left empty.
        lcellHeader.AddParagraph(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(577))

        ' The border sits on the bottom of the second row, so the rule is drawn under the whole
        ' header, not between its two rows.
        lrowHeader2.Borders.Bottom = ldocBorder.Clone()

        ' Each header slot gets its own clone of the table. A MigraDoc document object belongs to
        ' a single parent, so one table instance cannot be added to both slots.
        lsection.Headers.Primary.Add(ltblHeader.Clone())
        lsection.Headers.EvenPage.Add(ltblHeader.Clone())

        Dim ltblFooter As New MigraDocCore.DocumentObjectModel.Tables.Table()

        ' The top border of the footer table draws the matching rule that separates the footer
        ' from the body.
        ltblFooter.Borders.Top = ldocBorder.Clone()
        ltblFooter.Style = "Header and footer"
        ' The 5 mm top padding adds space between the footer rule and the footer text.
        ltblFooter.TopPadding = MigraDocCore.DocumentObjectModel.Unit.FromMillimeter(5)

        ltblFooter.AddColumn(Unit.FromCentimeter(6))
        ltblFooter.AddColumn(Unit.FromCentimeter(4))
        ltblFooter.AddColumn(Unit.FromCentimeter(6))
        Dim lrowFooter As MigraDocCore.DocumentObjectModel.Tables.Row = ltblFooter.AddRow()
        Dim lcellFooter As MigraDocCore.DocumentObjectModel.Tables.Cell = lrowFooter.Cells(0)
        lcellFooter.AddParagraph(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(124))
        ' Only complete reports print today's date in the middle cell. For any other report type,
        ' that 4 cm column stays empty but still holds its place.
        If ReportType = enumReportType.Complete Then
            lcellFooter = lrowFooter.Cells(1)
            lcellFooter.Format.Alignment = ParagraphAlignment.Center
            ' Today's date is formatted by DateToString, with '/' passed as the separator.
            lcellFooter.AddParagraph(DateToString(DateTime.Now, "/"c))
        End If
        lcellFooter = lrowFooter.Cells(2)

        ' The page field and the total-pages field are filled in when the document is rendered.
        ' Page three of twelve reads "3 / 12".
        Dim lParaPageNumber As Paragraph = lcellFooter.AddParagraph()
        lParaPageNumber.AddPageField()
        lParaPageNumber.AddText(" / ")
        lParaPageNumber.AddNumPagesField()
        lcellFooter.Format.Alignment = ParagraphAlignment.Right

        ' Cloned once per slot for the same single-parent reason as the header.
        lsection.Footers.Primary.Add(ltblFooter.Clone())
        lsection.Footers.EvenPage.Add(ltblFooter.Clone())
        ' Returns the same document instance it was given, now with the extra section.
        Return Document
    End Function

    ''' <summary>
    ''' Leaves the document untouched and returns the same instance.
    ''' </summary>
    Private Function DefineTableOfContent(ByRef Document As Document) As Document
        Return Document
    End Function
#End Region

#Region "Properties"

    ''' <summary>
    ''' Each DefaultUnit property below is a plain wrapper over one backing field. Nothing is
    ''' validated or converted, so a setter stores exactly what it receives, including Nothing.
    ''' </summary>
    Public Overrides Property DefaultUnitTemperature As Temperature
        Get
            Return mDefaultUnitTemperature
        End Get
        Set(ByVal value As Temperature)
            mDefaultUnitTemperature = value
        End Set
    End Property
    Public Overrides Property DefaultUnitDeltaTemperature As DeltaTemperature
        Get
            Return mDefaultUnitDeltaTemperature
        End Get
        Set(ByVal value As DeltaTemperature)
            mDefaultUnitDeltaTemperature = value
        End Set
    End Property
    Public Overrides Property DefaultUnitPressure As Pressure
        Get
            Return mDefaultUnitPressure
        End Get
        Set(ByVal value As Pressure)
            mDefaultUnitPressure = value
        End Set
    End Property
    Public Overrides Property DefaultUnitPressureDrop As PressureDrop
        Get
            Return mDefaultUnitPressureDrop
        End Get
        Set(ByVal value As PressureDrop)
            mDefaultUnitPressureDrop = value
        End Set
    End Property
    Public Overrides Property DefaultUnitSurface As Surface
        Get
            Return mDefaultUnitSurface
        End Get
        Set(ByVal value As Surface)
            mDefaultUnitSurface = value
        End Set
    End Property
    Public Overrides Property DefaultUnitSurfaceCost As SurfaceCost
        Get
            Return mDefaultUnitSurfaceCost
        End Get
        Set(ByVal value As SurfaceCost)
            mDefaultUnitSurfaceCost = value
        End Set
    End Property

    Public Overrides Property DefaultUnitDensity As Density
        Get
            Return mDefaultUnitDensity
        End Get
        Set(ByVal value As Density)
            mDefaultUnitDensity = value
        End Set
    End Property
    Public Overrides Property DefaultUnitElectricPower As ElectricPower
        Get
            Return mDefaultUnitElectricPower
        End Get
        Set(ByVal value As ElectricPower)
            mDefaultUnitElectricPower = value
        End Set
    End Property
    Public Overrides Property DefaultUnitEnergyCost As EnergyCost
        Get
            Return mDefaultUnitEnergyCost
        End Get
        Set(ByVal value As EnergyCost)
            mDefaultUnitEnergyCost = value
        End Set
    End Property
    Public Overrides Property DefaultUnitCoolingLoad As CoolingLoad
        Get
            Return mDefaultUnitCoolingLoad
        End Get
        Set(ByVal value As CoolingLoad)
            mDefaultUnitCoolingLoad = value
        End Set
    End Property
    Public Overrides Property DefaultUnitFuelConsumption As FuelConsumption
        Get
            Return mDefaultUnitFuelConsumption
        End Get
        Set(ByVal value As FuelConsumption)
            mDefaultUnitFuelConsumption = value
        End Set
    End Property
    Public Overrides Property DefaultUnitMassFlow As MassFlow
        Get
            Return mDefaultUnitMassFlow
        End Get
        Set(ByVal value As MassFlow)
            mDefaultUnitMassFlow = value
        End Set
    End Property
    Public Overrides Property DefaultUnitMolecularWeight As MolecularWeight
        Get
            Return mDefaultUnitMolecularWeight
        End Get
        Set(ByVal value As MolecularWeight)
            mDefaultUnitMolecularWeight = value
        End Set
    End Property
    Public Overrides Property DefaultUnitHeatLoad As HeatLoad
        Get
            Return mDefaultUnitHeatLoad
        End Get
        Set(ByVal value As HeatLoad)
            mDefaultUnitHeatLoad = value
        End Set
    End Property
    ''' <summary>
    ''' The backing field here has no "Unit" in its name. RestoreDefaultUnitsSetting assigns this
    ''' same field.
    ''' </summary>
    Public Overrides Property DefaultUnitHeatTransferCoefficient As HeatTransferCoefficient
        Get
            Return mDefaultHeatTransferCoefficient
        End Get
        Set(ByVal value As HeatTransferCoefficient)
            mDefaultHeatTransferCoefficient = value
        End Set
    End Property
    Public Overrides Property DefaultUnitHeatLoadPerMass As HeatLoadPerMass
        Get
            Return mDefaultUnitHeatLoadPerMass
        End Get
        Set(ByVal value As HeatLoadPerMass)
            mDefaultUnitHeatLoadPerMass = value
        End Set
    End Property
    Public Overrides Property DefaultUnitHeatCapacityFlowRate As HeatCapacityFlowRate
        Get
            Return mDefaultUnitHeatCapacityFlowRate
        End Get
        Set(ByVal value As HeatCapacityFlowRate)
            mDefaultUnitHeatCapacityFlowRate = value
        End Set
    End Property

    Public Overrides Property DefaultUnitSpecificHeat As SpecificHeat
        Get
            Return mDefaultUnitSpecificHeat
        End Get
        Set(ByVal value As SpecificHeat)
            mDefaultUnitSpecificHeat = value
        End Set
    End Property

    Public Overrides Property DefaultUnitSpecificConsumptionCompressedAir As SpecificConsumptionCompressedAir
        Get
            Return mDefaultUnitSpecificConsumptionCompressedAir
        End Get
        Set(ByVal value As SpecificConsumptionCompressedAir)
            mDefaultUnitSpecificConsumptionCompressedAir = value
        End Set
    End Property

    Public Overrides Property DefaultUnitSteamProduction As SteamProduction
        Get
            Return mDefaultUnitSteamProduction
        End Get
        Set(ByVal value As SteamProduction)
            mDefaultUnitSteamProduction = value
        End Set
    End Property

    Public Overrides Property DefaultUnitSpecificConsumptionRefrigeration As SpecificConsumptionRefrigeration
        Get
            Return mDefaultUnitSpecificConsumptionRefrigeration
        End Get
        Set(ByVal value As SpecificConsumptionRefrigeration)
            mDefaultUnitSpecificConsumptionRefrigeration = value
        End Set
    End Property

    Public Overrides Property DefaultUnitVolumeFlowLiquid As VolumeFlowLiquid
        Get
            Return mDefaultUnitVolumeFlowLiquid
        End Get
        Set(ByVal value As VolumeFlowLiquid)
            mDefaultUnitVolumeFlowLiquid = value
        End Set
    End Property

    Public Overrides Property DefaultUnitVolumeFlowGas As VolumeFlowGas
        Get
            Return mDefaultUnitVolumeFlowGas
        End Get
        Set(ByVal value As VolumeFlowGas)
            mDefaultUnitVolumeFlowGas = value
        End Set
    End Property

    Public Overrides Property DefaultUnitMass As Mass
        Get
            Return mDefaultUnitMass
        End Get
        Set(ByVal value As Mass)
            mDefaultUnitMass = value
        End Set
    End Property

    Public Overrides Property DefaultUnitMassCost As MassCost
        Get
            Return mDefaultUnitMassCost
        End Get
        Set(ByVal value As MassCost)
            mDefaultUnitMassCost = value
        End Set
    End Property

    Public Overrides Property DefaultUnitLatentHeat As LatentHeat
        Get
            Return mDefaultUnitLatentHeat
        End Get
        Set(ByVal value As LatentHeat)
            mDefaultUnitLatentHeat = value
        End Set
    End Property

    Public Overrides Property DefaultUnitLength As Length
        Get
            Return mDefaultUnitLength
        End Get
        Set(ByVal value As Length)
            mDefaultUnitLength = value
        End Set
    End Property

    Public Overrides Property DefaultUnitMassCostTime As MassCostTime
        Get
            Return mDefaultUnitMassCostTime
        End Get
        Set(ByVal value As MassCostTime)
            mDefaultUnitMassCostTime = value
        End Set
    End Property

    ''' <summary>
    ''' Humidity comes from the AirSteam.Units namespace, not from GalviNor.Units like the other
    ''' quantities.
    ''' </summary>
    Public Overrides Property DefaultUnitHumidity As AirSteam.Units.Humidity
        Get
            Return mDefaultUnitHumidity
        End Get
        Set(ByVal value As AirSteam.Units.Humidity)
            mDefaultUnitHumidity = value
        End Set
    End Property
    Public Overrides Property DefaultUnitDryWet As DryWet
        Get
            Return mDefaultUnitDryWet
        End Get
        Set(ByVal value As DryWet)
            mDefaultUnitDryWet = value
        End Set
    End Property


    ''' <summary>
    ''' Builds a new list on every read, so changing the returned list does not change the
    ''' controller's fields. Each entry is keyed by its enumUnitType. Only the quantities added
    ''' below get an entry, and each key is added once.
    ''' </summary>
    Public Overrides ReadOnly Property DefaultUnits As SerializableSortedList(Of enumUnitType, AUnit)
        Get
            Dim lDefaultUnits As New SerializableSortedList(Of enumUnitType, AUnit)

            ' UnitUtil.SymbolToUnit receives the quantity's current unit symbol together with that
            ' quantity type's base unit, and its result becomes the stored AUnit. Each line below
            ' follows this same pattern, one per quantity.
            lDefaultUnits.Add(enumUnitType.Temperature, UnitUtil.SymbolToUnit(mDefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit))
            lDefaultUnits.Add(enumUnitType.DeltaTemperature, UnitUtil.SymbolToUnit(mDefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit))

            ' Pressure, PressureDrop and Surface write Baseunit in lower case. Visual Basic names
            ' ignore case, so this is the same BaseUnit member used elsewhere.
            lDefaultUnits.Add(enumUnitType.Pressure, UnitUtil.SymbolToUnit(mDefaultUnitPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit))
            lDefaultUnits.Add(enumUnitType.PressureDrop, UnitUtil.SymbolToUnit(mDefaultUnitPressureDrop.CurrentUnitSymbol, PressureDrop.Unit.Baseunit))

            lDefaultUnits.Add(enumUnitType.Density, UnitUtil.SymbolToUnit(mDefaultUnitDensity.CurrentUnitSymbol, Density.Unit.BaseUnit))
            lDefaultUnits.Add(enumUnitType.Surface, UnitUtil.SymbolToUnit(mDefaultUnitSurface.CurrentUnitSymbol, Surface.Unit.Baseunit))
            lDefaultUnits.Add(enumUnitType.ElectricPower, UnitUtil.SymbolToUnit(mDefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.BaseUnit))


            lDefaultUnits.Add(enumUnitType.CoolingLoad, UnitUtil.SymbolToUnit(mDefaultUnitCoolingLoad.CurrentUnitSymbol, CoolingLoad.Unit.BaseUnit))
            lDefaultUnits.Add(enumUnitType.Mass, UnitUtil.SymbolToUnit(mDefaultUnitMass.CurrentUnitSymbol, Mass.Unit.BaseUnit))
            lDefaultUnits.Add(enumUnitType.MassFlow, UnitUtil.SymbolToUnit(mDefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit))

            lDefaultUnits.Add(enumUnitType.MolecularWeight, UnitUtil.SymbolToUnit(mDefaultUnitMolecularWeight.CurrentUnitSymbol, MolecularWeight.Unit.BaseUnit))

            lDefaultUnits.Add(enumUnitType.HeatLoad, UnitUtil.SymbolToUnit(mDefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit))
            lDefaultUnits.Add(enumUnitType.SpecificHeat, UnitUtil.SymbolToUnit(mDefaultUnitSpecificHeat.CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit))
            lDefaultUnits.Add(enumUnitType.SpecificConsumptionCompressedAir, UnitUtil.SymbolToUnit(mDefaultUnitSpecificConsumptionCompressedAir.CurrentUnitSymbol, SpecificConsumptionCompressedAir.Unit.BaseUnit))
            lDefaultUnits.Add(enumUnitType.SteamProduction, UnitUtil.SymbolToUnit(mDefaultUnitSteamProduction.CurrentUnitSymbol, SteamProduction.Unit.BaseUnit))
            lDefaultUnits.Add(enumUnitType.SpecificConsumptionRefrigeration, UnitUtil.SymbolToUnit(mDefaultUnitSpecificConsumptionRefrigeration.CurrentUnitSymbol, SpecificConsumptionRefrigeration.Unit.BaseUnit))

            lDefaultUnits.Add(enumUnitType.VolumeFlowLiquid, UnitUtil.SymbolToUnit(mDefaultUnitVolumeFlowLiquid.CurrentUnitSymbol, VolumeFlowLiquid.Unit.BaseUnit))
            lDefaultUnits.Add(enumUnitType.VolumeFlowGas, UnitUtil.SymbolToUnit(mDefaultUnitVolumeFlowGas.CurrentUnitSymbol, VolumeFlowGas.Unit.BaseUnit))

            lDefaultUnits.Add(enumUnitType.MassCost, UnitUtil.SymbolToUnit(mDefaultUnitMassCost.CurrentUnitSymbol, MassCost.Unit.BaseUnit))
            lDefaultUnits.Add(enumUnitType.MassCostTime, UnitUtil.SymbolToUnit(mDefaultUnitMassCostTime.CurrentUnitSymbol, MassCostTime.Unit.BaseUnit))
            lDefaultUnits.Add(enumUnitType.FuelConsumption, UnitUtil.SymbolToUnit(mDefaultUnitFuelConsumption.CurrentUnitSymbol, FuelConsumption.Unit.BaseUnit))
            lDefaultUnits.Add(enumUnitType.LatentHeat, UnitUtil.SymbolToUnit(mDefaultUnitLatentHeat.CurrentUnitSymbol, LatentHeat.Unit.BaseUnit))

            lDefaultUnits.Add(enumUnitType.Length, UnitUtil.SymbolToUnit(mDefaultUnitLength.CurrentUnitSymbol, Length.Unit.BaseUnit))

            ' DryWet and Humidity follow the same pattern. Humidity's base unit is taken from the
            ' AirSteam.Units.Humidity type.
            lDefaultUnits.Add(enumUnitType.DryWet, UnitUtil.SymbolToUnit(mDefaultUnitDryWet.CurrentUnitSymbol, DryWet.Unit.BaseUnit))
            lDefaultUnits.Add(enumUnitType.Humidity, UnitUtil.SymbolToUnit(mDefaultUnitHumidity.CurrentUnitSymbol, AirSteam.Units.Humidity.Unit.BaseUnit))

            lDefaultUnits.Add(enumUnitType.HeatCapacityFlowRate, UnitUtil.SymbolToUnit(mDefaultUnitHeatCapacityFlowRate.CurrentUnitSymbol, HeatCapacityFlowRate.Unit.BaseUnit))

            Return lDefaultUnits
        End Get
    End Property

#End Region

#Region "Default Units"
    ''' <summary>
    ''' Replaces the default-unit fields with new quantity objects built from the units stored in
    ''' Setting.DefaultUnits. This discards any unit chosen through the property setters. After this
    ''' runs, DefaultUnits reflects the stored defaults again.
    ''' </summary>
    Public Overrides Sub RestoreDefaultUnitsSetting()

        ' Each field gets a new object instead of changing the existing one. Code that kept a
        ' reference to an earlier object keeps the old unit.
        mDefaultUnitTemperature = New Temperature(Setting.DefaultUnits.TemperatureUnit)
        mDefaultUnitDeltaTemperature = New DeltaTemperature(Setting.DefaultUnits.DeltaTemperatureUnit)
        mDefaultUnitPressure = New Pressure(Setting.DefaultUnits.PressureUnit)
        mDefaultUnitPressureDrop = New PressureDrop(Setting.DefaultUnits.PressureDropUnit)
        mDefaultUnitDensity = New Density(Setting.DefaultUnits.DensityUnit)
        mDefaultUnitSurface = New Surface(Setting.DefaultUnits.SurfaceUnit)
        mDefaultUnitElectricPower = New ElectricPower(Setting.DefaultUnits.ElectricPowerUnit)
        mDefaultUnitEnergyCost = New EnergyCost(Setting.DefaultUnits.EnergyCostUnit)
        ' Writes the field behind DefaultUnitHeatTransferCoefficient, whose name has no "Unit" in
        ' it.
        mDefaultHeatTransferCoefficient = New HeatTransferCoefficient(Setting.DefaultUnits.HeatTransferCoefficientUnit)

        mDefaultUnitCoolingLoad = New CoolingLoad(Setting.DefaultUnits.CoolingLoadUnit)
        mDefaultUnitMass = New Mass(Setting.DefaultUnits.MassUnit)
        mDefaultUnitMassFlow = New MassFlow(Setting.DefaultUnits.MassFlowUnit)
        mDefaultUnitMolecularWeight = New MolecularWeight(Setting.DefaultUnits.MolecularWeightUnit)
        mDefaultUnitHeatLoad = New HeatLoad(Setting.DefaultUnits.HeatLoadUnit)
        mDefaultUnitSpecificHeat = New SpecificHeat(Setting.DefaultUnits.SpecificHeatUnit)
        mDefaultUnitSteamProduction = New SteamProduction(Setting.DefaultUnits.SteamProductionUnit)
        mDefaultUnitSpecificConsumptionCompressedAir = New SpecificConsumptionCompressedAir(Setting.DefaultUnits.SpecificConsumptionCompressedAirUnit)
        mDefaultUnitSpecificConsumptionRefrigeration = New SpecificConsumptionRefrigeration(Setting.DefaultUnits.SpecificConsumptionRefrigerationUnit)
        mDefaultUnitVolumeFlowLiquid = New VolumeFlowLiquid(Setting.DefaultUnits.VolumeFlowLiquidUnit)
        mDefaultUnitVolumeFlowGas = New VolumeFlowGas(Setting.DefaultUnits.VolumeFlowGasUnit)

        mDefaultUnitMassCost = New MassCost(Setting.DefaultUnits.MassCostUnit)
        mDefaultUnitMassCostTime = New MassCostTime(Setting.DefaultUnits.MassCostTimeUnit)

        mDefaultUnitFuelConsumption = New FuelConsumption(Setting.DefaultUnits.FuelConsumptionUnit)
        mDefaultUnitLatentHeat = New LatentHeat(Setting.DefaultUnits.LatentHeatUnit)
        ' The Length setting is read from a member named Length, not LengthUnit like its
        ' neighbours.
        mDefaultUnitLength = New Length(Setting.DefaultUnits.Length)
        mDefaultUnitDryWet = New DryWet(Setting.DefaultUnits.DryWetUnit)
        ' The humidity default comes from AirSteam.Units.Setting, a different settings source from
        ' the Setting used on the other lines.
        mDefaultUnitHumidity = New AirSteam.Units.Humidity(AirSteam.Units.Setting.DefaultUnits.HumidityUnit)

        ' HeatLoadPerMass and HeatCapacityFlowRate are reset last. Moving any of these lines does
        ' not change the result, because each one writes a separate field.
        mDefaultUnitHeatLoadPerMass = New HeatLoadPerMass(Setting.DefaultUnits.HeatLoadPerMassUnit)
        mDefaultUnitHeatCapacityFlowRate = New HeatCapacityFlowRate(Setting.DefaultUnits.HeatCapacityFlowRateUnit)
    End Sub
#End Region
End Class
