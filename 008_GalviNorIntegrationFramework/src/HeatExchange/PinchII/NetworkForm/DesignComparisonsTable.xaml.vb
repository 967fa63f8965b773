' A user control that lists the model's original and targeting networks as top-level rows of a
' tree grid, with the retrofit designs built from each one nested beneath it, and lets the user
' copy the same table as tab-separated text. The constructor takes the model and unit manager from
' the controller, builds the rows, binds the control to itself and picks default column settings.
' A handler on the model's equipment-updated event rebuilds the whole tree on every change, and
' Dispose removes that handler. The clipboard export reads the same ResultsSummarySettings flags
' that decide which columns the grid shows. AnalysisBasedOnConverter turns a targeting network
' into its input-format text for display.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl.Wpf
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.ProductFramework.Control
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports Microsoft.VisualBasic.CompilerServices

Namespace HeatExchange.PinchII.NetworkForm
    Partial Public Class DesignComparisonsTable
        Inherits UserControl
        Implements IDisposable

        Public Sub New(controller As PinchIIController)
            InitializeComponent()

            ' _Controller and _Model must be set before UpdateNetworks runs, because it reads
            ' _Model.Equipments.
            _Controller = controller
            _Model = controller.Model
            UnitManager = controller.UnitManager

            ' The rows are added directly to the grid's Items collection, not bound through
            ' DataContext, so they do not wait for the DataContext assignment below.
            UpdateNetworks()
            DataContext = Me

            ' A fresh settings object is created for each control, and the copy handler needs it
            ' to be non-null, so it is set here before any handler can run.
            ResultsSummarySettings = New Model.ResultsSummarySettings()

            AddEventHandlers()

            ' This checks _Model.Networks rather than Equipments. If even one design network is in
            ' Economic mode, the economic column defaults are applied; otherwise, including when
            ' there are no design networks, the thermodynamic defaults are used.
            If _Model.Networks.OfType(Of ADesignNetwork).Any(Function(n) n.OptimizationMode = OptimizationMode.enumOptimizationMode.Economic) Then
                ResultsSummarySettings.ApplyDefaultEconomicSettings()
            Else
                ResultsSummarySettings.ApplyDefaultThermodynamicSettings()
            End If
        End Sub



        ''' <summary>
        ''' Only the first call does any work. A call with disposing False marks the control
        ''' disposed without detaching from the model, so later Dispose(True) calls will not detach
        ''' it either.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not _DisposedValue Then
                If disposing Then
                    RemoveEventHandlers()
                End If
            End If
            _DisposedValue = True
        End Sub

        ''' <summary>
        ''' Cette procédure est ajoutée par Visual Basic pour permettre l'implémentation correcte du modèle Dispose.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Ne modifiez pas ce code. Placez le code de nettoyage dans Dispose(disposing As Boolean).
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub


        ''' <summary>
        ''' The controller is kept only so that the Show button can ask it to open a network by
        ''' name.
        ''' </summary>
        Private _Controller As PinchIIController
        Private _DisposedValue As Boolean
        Private _Model As PinchIIModel
        ''' <summary>
        ''' Both dependency properties are registered without default metadata, so they read Nothing
        ''' until the constructor assigns them. The private wrapper properties below go through
        ''' GetValue and SetValue on these.
        ''' </summary>
        Private Shared ReadOnly ResultsSummarySettingsProperty As DependencyProperty = _
            DependencyProperty.Register("ResultsSummarySettings", GetType(Model.ResultsSummarySettings), GetType(DesignComparisonsTable))
        Private Shared ReadOnly UnitManagerProperty As DependencyProperty = _
            DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(DesignComparisonsTable))

#Region "helper"

        ''' <summary>
        ''' Builds one tree row for a network and recurses into its retrofit designs. A Nothing
        ''' network yields Nothing. Children are looked for only when the network is an
        ''' ADesignNetwork, so a retrofit gets its own nested level only if it is itself one.
        ''' </summary>
        Private Function PopulateTreeViewItem(network As ANetwork, level As Integer) As TreeListViewItem
            If network Is Nothing Then Return Nothing

            Dim item = New TreeListViewItem()
            item.Header = network
            item.Level = level

            ' A retrofit belongs to this network when its InitialNetworkId equals the network's
            ' GUID. For example, with Equipments [A, R1 with InitialNetworkId = A.GUID, T], A gets
            ' R1 as a level-1 child, provided A is an ADesignNetwork.
            If TypeOf network Is ADesignNetwork Then

                'Add all retrofit design related to this equipment
                For Each n As ANetwork In _Model.Equipments
                    Dim design = TryCast(n, RetrofitNetwork)
                    If design Is Nothing Then Continue For
                    If design.InitialNetworkId <> network.GUID Then Continue For

                    item.Items.Add(PopulateTreeViewItem(design, level + 1))
                Next

            End If

            Return item
        End Function
        ''' <summary>
        ''' Clears the grid and rebuilds every row from scratch, so each call replaces all existing
        ''' TreeListViewItems.
        ''' </summary>
        Private Sub UpdateNetworks()
            comparisonsDataGrid.Items.Clear()

            'Add Equipments
            For Each n As ANetwork In _Model.Equipments
                ' Only OriginalNetwork and TargetingNetwork objects become top-level rows.
                ' Retrofits reach the grid only as children found by PopulateTreeViewItem.
                If TypeOf n IsNot OriginalNetwork _
                    And TypeOf n IsNot TargetingNetwork Then Continue For

                comparisonsDataGrid.Items.Add(PopulateTreeViewItem(n, 0))
            Next
        End Sub

#End Region
#Region "events"


        Private Sub AddEventHandlers()
            ' The handler is attached through the IEquipmentsModel interface, so
            ' RemoveEventHandlers has to detach it through the same cast for the removal to match.
            AddHandler DirectCast(_Model, IEquipmentsModel).EquipmentUpdated, AddressOf HandleModelChanged
        End Sub

        Private Sub RemoveEventHandlers()
            RemoveHandler DirectCast(_Model, IEquipmentsModel).EquipmentUpdated, AddressOf HandleModelChanged
        End Sub

        ''' <summary>
        ''' The sender and event arguments are ignored; any equipment update causes a full rebuild
        ''' of the tree.
        ''' </summary>
        Private Sub HandleModelChanged(sender As Object, e As EquipmentChangedEventArgs)
            UpdateNetworks()
        End Sub
        Private Sub HandleSettingsClick(sender As Object, e As RoutedEventArgs)
            Dim b = TryCast(sender, Button)
            If b Is Nothing Then Return

            ' The settings popup is anchored to whichever button raised the click.
            SettingsPopup.PlacementTarget = b
            SettingsPopup.IsOpen = True
        End Sub
        Private Sub HandleSettingsPopupCloseButtonClick(sender As Object, e As RoutedEventArgs)
            SettingsPopup.IsOpen = False
        End Sub


        ''' <summary>
        ''' The button's Tag must hold the row's ANetwork. The controller is asked to show the
        ''' equipment by its Name, so the lookup depends on network names.
        ''' </summary>
        Private Sub HandleShowNetworkClick(sender As Object, e As RoutedEventArgs)
            Dim b = TryCast(sender, Button)
            If b Is Nothing Then Return
            Dim n = TryCast(b.Tag, ANetwork)
            If n Is Nothing Then Return

            _Controller.ShowEquipment(n.Name)
        End Sub
        ''' <summary>
        ''' Writes a header row, a unit row and one line per network, all tab-separated, to the
        ''' clipboard. The columns are chosen by the same visibility flags in the same order in all
        ''' three parts, so any column added or reordered here must be changed the same way in
        ''' GenerateNetworkClipboardLine.
        ''' </summary>
        Private Sub HandleCopyToClipboard(sender As Object, e As RoutedEventArgs)
            Dim stringBuilder = New StringBuilder()

            'Build Table Header
            Dim strNetworkName = ResourcesUtil.GetString(13007)

            Dim strUtilityCost = ResourcesUtil.GetString(13332)
            Dim strHotUtility = ResourcesUtil.GetString(13333)
            Dim strColdUtility = ResourcesUtil.GetString(13334)
            Dim strCrossPinch = ResourcesUtil.GetString(13335)
            Dim strNewHeatExchangers = ResourcesUtil.GetString(13336)
            Dim strModifiedHeatExchangers = ResourcesUtil.GetString(13337)
            Dim strAdditionalAreaRequired = ResourcesUtil.GetString(13339)
            Dim strTotalAreaRequired = ResourcesUtil.GetString(13340)
            Dim strCapitalInstallation = ResourcesUtil.GetString(13341)
            Dim strPayback = ResourcesUtil.GetString(13011)
            Dim strTotalCost = ResourcesUtil.GetString(13342)

            ' The network name, hot utility and cold utility columns are always written, so the
            ' header is never empty when its trailing character is trimmed below.
            stringBuilder.Append(strNetworkName + vbTab)
            stringBuilder.Append(strHotUtility + vbTab)
            stringBuilder.Append(strColdUtility + vbTab)
            If ResultsSummarySettings.UtilityCostVisibility Then stringBuilder.Append(strUtilityCost + vbTab)
            If ResultsSummarySettings.HotUtilitySavingsVisibility Then
                ' A savings header joins the utility label with the text of the chosen savings
                ' option, taken from UtilitySavingsCollection indexed by the selected enum value.
                stringBuilder.Append(strHotUtility + " - ")
                stringBuilder.Append(ResultsSummarySettings.UtilitySavingsCollection(ResultsSummarySettings.HotUtilitySavings) & vbTab)
            End If
            If ResultsSummarySettings.ColdUtilitySavingsVisibility Then
                stringBuilder.Append(strColdUtility + " - ")
                stringBuilder.Append(ResultsSummarySettings.UtilitySavingsCollection(ResultsSummarySettings.ColdUtilitySavings) & vbTab)
            End If
            If ResultsSummarySettings.CrossPinchVisibility Then stringBuilder.Append(strCrossPinch & vbTab)
            If ResultsSummarySettings.NumberOfNewHxVisibility Then stringBuilder.Append(strNewHeatExchangers & vbTab)
            If ResultsSummarySettings.NumberOfModifiedHxVisibility Then stringBuilder.Append(strModifiedHeatExchangers & vbTab)
            If ResultsSummarySettings.AdditionnalAreaVisibility Then stringBuilder.Append(strAdditionalAreaRequired & vbTab)
            If ResultsSummarySettings.TotalAreaVisibility Then stringBuilder.Append(strTotalAreaRequired & vbTab)
            If ResultsSummarySettings.CapitalAndInstallationCostVisibility Then stringBuilder.Append(strCapitalInstallation & vbTab)
            If ResultsSummarySettings.PaybackPeriodCostVisibility Then stringBuilder.Append(strPayback & vbTab)
            If ResultsSummarySettings.TotalAnnualCostVisibility Then stringBuilder.Append(strTotalCost & vbTab)
            ' Drops the tab left after the last column.
            stringBuilder.Remove(stringBuilder.Length - 1, 1)
            stringBuilder.Append(Environment.NewLine)

            'Build Table Header UnitRow
            stringBuilder.Append(vbTab)
            stringBuilder.Append(UnitManager.DefaultHeatLoadUnit.Symbol + vbTab)
            stringBuilder.Append(UnitManager.DefaultHeatLoadUnit.Symbol + vbTab)
            If ResultsSummarySettings.UtilityCostVisibility Then stringBuilder.Append("$" + vbTab)
            If ResultsSummarySettings.HotUtilitySavingsVisibility Then
                Select Case ResultsSummarySettings.HotUtilitySavings
                    Case UtilitySavings.CostSavings
                        stringBuilder.Append(ResourcesUtil.GetString(109) + vbTab)
                        Exit Select
                    Case UtilitySavings.EnergyUnit
                        stringBuilder.Append(UnitManager.DefaultHeatLoadUnit.Symbol + vbTab)
                        Exit Select
                    ' Both percentage options share the "%" unit here, while the data rows take a
                    ' different value for each of them.
                    Case UtilitySavings.PercentageOfBaseCaseConsumption, UtilitySavings.PercentageOfScope
                        stringBuilder.Append("%" + vbTab)
                        Exit Select
                End Select
            End If
            If ResultsSummarySettings.ColdUtilitySavingsVisibility Then
                Select Case ResultsSummarySettings.ColdUtilitySavings
                    Case UtilitySavings.CostSavings
                        stringBuilder.Append(ResourcesUtil.GetString(109) + vbTab)
                        Exit Select
                    Case UtilitySavings.EnergyUnit
                        stringBuilder.Append(UnitManager.DefaultHeatLoadUnit.Symbol + vbTab)
                        Exit Select
                    Case UtilitySavings.PercentageOfBaseCaseConsumption, UtilitySavings.PercentageOfScope
                        stringBuilder.Append("%" + vbTab)
                        Exit Select
                End Select
            End If
            If ResultsSummarySettings.CrossPinchVisibility Then stringBuilder.Append(UnitManager.DefaultHeatLoadUnit.Symbol + vbTab)
            ' Count columns have no unit, so only a tab is written to keep later columns aligned.
            If ResultsSummarySettings.NumberOfNewHxVisibility Then stringBuilder.Append(vbTab)
            If ResultsSummarySettings.NumberOfModifiedHxVisibility Then stringBuilder.Append(vbTab)
            If ResultsSummarySettings.AdditionnalAreaVisibility Then stringBuilder.Append(UnitManager.DefaultSurfaceCostUnit.Symbol + vbTab)
            If ResultsSummarySettings.TotalAreaVisibility Then stringBuilder.Append(UnitManager.DefaultSurfaceCostUnit.Symbol + vbTab)
            If ResultsSummarySettings.CapitalAndInstallationCostVisibility Then stringBuilder.Append("$" + vbTab)
            If ResultsSummarySettings.PaybackPeriodCostVisibility Then stringBuilder.Append(vbTab)
            If ResultsSummarySettings.TotalAnnualCostVisibility Then stringBuilder.Append("$" + vbTab)
            stringBuilder.Remove(stringBuilder.Length - 1, 1)
            stringBuilder.Append(Environment.NewLine)

            'Build table Content
            For Each n As ANetwork In _Model.Equipments
                If TypeOf n IsNot OriginalNetwork _
                    And TypeOf n IsNot TargetingNetwork Then Continue For

                stringBuilder.Append(GenerateNetworkClipboardLine(n))
            Next

            Clipboard.SetText(stringBuilder.ToString())
        End Sub

        ''' <summary>
        ''' Returns the tab-separated line for one network, followed by the lines of its retrofit
        ''' designs in depth-first order. Each line ends with a newline.
        ''' </summary>
        Private Function GenerateNetworkClipboardLine(network As ANetwork) As String
            Dim stringBuilder = New StringBuilder(network.Name + vbTab)
            ' The results are computed again on every call, so each copy recalculates every listed
            ' network.
            Dim results = network.DesignComparisonsTool.CalculateResults()

            ' Quantities are converted to the unit manager's default heat-load unit so that they
            ' match the symbols in the unit row.
            stringBuilder.Append(UtilModule.FormatNumber(results.HotUtility.Value(UnitManager.DefaultHeatLoadUnit), 13) + vbTab)
            stringBuilder.Append(UtilModule.FormatNumber(results.ColdUtility.Value(UnitManager.DefaultHeatLoadUnit), 13) + vbTab)
            If ResultsSummarySettings.UtilityCostVisibility Then stringBuilder.Append(UtilModule.FormatNumber(results.UtilityCost, 13) + vbTab)
            If ResultsSummarySettings.HotUtilitySavingsVisibility Then
                Select Case ResultsSummarySettings.HotUtilitySavings
                    Case UtilitySavings.CostSavings
                        stringBuilder.Append(UtilModule.FormatNumber(results.HotCostSavings, 13) + vbTab)
                        Exit Select
                    Case UtilitySavings.EnergyUnit
                        stringBuilder.Append(UtilModule.FormatNumber(results.HotEnergyUnit.Value(UnitManager.DefaultHeatLoadUnit), 13) + vbTab)
                        Exit Select
                    Case UtilitySavings.PercentageOfBaseCaseConsumption
                        stringBuilder.Append(UtilModule.FormatNumber(results.HotPercentageBaseConsumption, 13) + vbTab)
                        Exit Select
                    Case UtilitySavings.PercentageOfScope
                        stringBuilder.Append(UtilModule.FormatNumber(results.HotPercentageScope, 13) + vbTab)
                        Exit Select
                End Select
            End If
            If ResultsSummarySettings.ColdUtilitySavingsVisibility Then
                Select Case ResultsSummarySettings.ColdUtilitySavings
                    Case UtilitySavings.CostSavings
                        stringBuilder.Append(UtilModule.FormatNumber(results.ColdCostSavings, 13) + vbTab)
                        Exit Select
                    Case UtilitySavings.EnergyUnit
                        stringBuilder.Append(UtilModule.FormatNumber(results.ColdEnergyUnit.Value(UnitManager.DefaultHeatLoadUnit), 13) + vbTab)
                        Exit Select
                    Case UtilitySavings.PercentageOfBaseCaseConsumption
                        stringBuilder.Append(UtilModule.FormatNumber(results.ColdPercentageBaseConsumption, 13) + vbTab)
                        Exit Select
                    Case UtilitySavings.PercentageOfScope
                        stringBuilder.Append(UtilModule.FormatNumber(results.ColdPercentageScope, 13) + vbTab)
                        Exit Select
                End Select
            End If
            If ResultsSummarySettings.CrossPinchVisibility Then stringBuilder.Append(UtilModule.FormatNumber(results.CrossPinch.Value(UnitManager.DefaultHeatLoadUnit), 13) + vbTab)
            ' The number of new and modified exchangers is formatted without the precision
            ' argument that the other columns use.
            If ResultsSummarySettings.NumberOfNewHxVisibility Then stringBuilder.Append(UtilModule.FormatNumber(results.NumberOfNewUnits) + vbTab)
            If ResultsSummarySettings.NumberOfModifiedHxVisibility Then stringBuilder.Append(UtilModule.FormatNumber(results.NumberOfModifiedUnits) + vbTab)
            ' Area columns are converted with DefaultSurfaceCostUnit, the same unit whose symbol
            ' the header's unit row shows for them.
            If ResultsSummarySettings.AdditionnalAreaVisibility Then stringBuilder.Append(UtilModule.FormatNumber(results.AdditionnalArea.Value(UnitManager.DefaultSurfaceCostUnit), 13) + vbTab)
            If ResultsSummarySettings.TotalAreaVisibility Then stringBuilder.Append(UtilModule.FormatNumber(results.TotalArea.Value(UnitManager.DefaultSurfaceCostUnit), 13) + vbTab)
            If ResultsSummarySettings.CapitalAndInstallationCostVisibility Then stringBuilder.Append(UtilModule.FormatNumber(results.CapitalCost, 13) + vbTab)
            If ResultsSummarySettings.PaybackPeriodCostVisibility Then stringBuilder.Append(UtilModule.FormatNumber(results.PaybackPeriod, 13) + vbTab)
            If ResultsSummarySettings.TotalAnnualCostVisibility Then stringBuilder.Append(UtilModule.FormatNumber(results.TotalAnnualCost, 13) + vbTab)

            ' The row always holds at least the name and two utility values, so the character
            ' removed here is the trailing tab.
            stringBuilder.Remove(stringBuilder.Length - 1, 1)
            stringBuilder.Append(Environment.NewLine)

            'Append Retrofit
            If TypeOf network Is ADesignNetwork Then
                For Each n As ANetwork In _Model.Equipments
                    Dim design = TryCast(n, RetrofitNetwork)
                    If design Is Nothing Then Continue For
                    If design.InitialNetworkId <> network.GUID Then Continue For

                    stringBuilder.Append(GenerateNetworkClipboardLine(n))
                Next
            End If

            Return stringBuilder.ToString()
        End Function

#End Region

#Region "Properties Associations"
        ''' <summary>
        ''' Holds the column visibility and savings choices that drive both the grid's columns and
        ''' the clipboard layout.
        ''' </summary>
        Private Property ResultsSummarySettings As Model.ResultsSummarySettings
            Get
                Return CType(GetValue(ResultsSummarySettingsProperty), Model.ResultsSummarySettings)
            End Get
            Set(value As Model.ResultsSummarySettings)
                SetValue(ResultsSummarySettingsProperty, value)
            End Set
        End Property
        Private Property UnitManager As PinchIIUnitManager
            Get
                Return DirectCast(GetValue(UnitManagerProperty), PinchIIUnitManager)
            End Get
            Set(value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, value)
            End Set
        End Property

#End Region
    End Class

    ''' <summary>
    ''' Display converter for the analysis basis of a row. Only a TargetingNetwork yields text,
    ''' namely its InputDataFormat as a string. Nothing, non-network values and all other network
    ''' types give an empty string.
    ''' </summary>
    Public Class AnalysisBasedOnConverter
        Implements IValueConverter

#Region "IValueConverter Members"

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim n = TryCast(value, ANetwork)
            If n Is Nothing Then
                Return ""
            ElseIf TypeOf (n) Is TargetingNetwork Then
                Return InputDataFormatUtil.InputDataFormatToString((CType(n, TargetingNetwork)).InputDataFormat)
            Else
                Return ""
            End If
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' One-way only: any binding that tries to write back through this converter throws.
            Throw New NotSupportedException()
        End Function

#End Region
    End Class
End Namespace
