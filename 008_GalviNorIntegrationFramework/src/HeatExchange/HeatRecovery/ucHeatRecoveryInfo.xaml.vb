' Shows and edits one heat recovery stream: flow rate, fluid type, substance, specific heat, hot
' utility fuel and operating hours. The full constructor fills the combo boxes and unit converters
' while mboolIsLoading is set, clones the given stream through UpdateStream, binds the control to
' itself and then subscribes to model, controller and unit manager events. Edits made on the clone
' raise PropertyChanged, which sends the whole clone to the controller's UpdateEquipment. Model
' and unit changes come back through OnModelChanged, which finds the stream again by its stored
' name and replaces the clone. Several handlers read mboolIsLoading and do nothing while lists are
' being filled.
#Region "Namespace Imports"

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding.Converter
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units

#End Region

Namespace HeatExchange.HeatRecovery
    Partial Public Class ucHeatRecoveryInfo
        Implements IMultiLangualForm

#Region "Resources Constants"

        ''' <summary>
        ''' Resource keys passed to GetString in UpdateFormLabels to fetch label text in the current
        ''' language.
        ''' </summary>
        Private Const STR_STREAM As Integer = 985
        Private Const STR_HOT_UTILITY As Integer = 1101
        Private Const STR_AT_THE_BEGINNING As Integer = 5117
        Private Const STR_INFORMATIONS As Integer = 5112
        Private Const STR_ENERGY_SOURCE_USED As Integer = 6404
        Private Const STR_HEATING_SEQUENCE As Integer = 5101
        Private Const STR_FLOWRATE As Integer = 5109
        Private Const STR_FLUID_TYPE As Integer = 4200
        Private Const STR_SUBSTANCE As Integer = 5115
        Private Const STR_SPECIFIC_HEAT As Integer = 4202
        Private Const STR_PRODUCTION_EFFICACITY As Integer = 5116
        Private Const STR_OPERATING_HOURS As Integer = 1212
        Private Const STR_OPERATING_HOURS_UNIT As Integer = 110

#End Region

#Region "Private Class Members"

        ''' <summary>
        ''' Set only by the full constructor; with the designer constructor it stays Nothing, so the
        ''' handlers and population methods that check it exit early.
        ''' </summary>
        Private mobjController As HeatRecoveryController
        Private mobjModel As HeatRecoveryModel
        ''' <summary>
        ''' Backs cboFluidType: each key is a stream type enum value and each value is its display
        ''' text.
        ''' </summary>
        Private marrStreamTypes As Dictionary(Of StreamType.enumStreamType, String)
        Private mboolIsLoading As Boolean = False
        ''' <summary>
        ''' Name of the stream taken when UpdateStream last stored a clone; OnModelChanged uses it
        ''' to find the stream in the model, because the bound Stream is a copy and not the model's
        ''' instance.
        ''' </summary>
        Private mstrStreamName As String = ""

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Builds only the XAML tree; no controller, model or stream is set and no event handler is
        ''' attached.
        ''' </summary>
        Public Sub New()
            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.

        End Sub

        ''' <summary>
        ''' Order matters: lists and converters are prepared first, the stream clone is set next,
        ''' and event handlers are attached last. PopulateSubstanceList exits here because Stream is
        ''' still Nothing until UpdateStream runs, so the substance list is filled later by
        ''' OnStreamTypeChanged.
        ''' </summary>
        Public Sub New(Controller As HeatRecoveryController, Model As HeatRecoveryModel, Stream As Stream.HeatRecoveryStream)
            Me.New()

            Me.mobjController = Controller
            Me.mobjModel = Model
            Me.mboolIsLoading = True 'To avoid doing several update when a linked property is being 'triggered'

            PopulateUnitsList()
            PopulateStreamTypeList()
            PopulateFuelTypeList()
            PopulateSubstanceList()
            InitializeConverters()

            UpdateFormLabels()
            ' Cleared before the stream is set, so SelectionChanged handlers raised after this
            ' point are not suppressed.
            Me.mboolIsLoading = False

            UpdateStream(Stream)
            ' Bindings in the XAML resolve against this control, for example against its Stream
            ' property.
            Me.DataContext = Me
            ' Attached after the first clone exists, so an EquipmentUpdated event cannot reach
            ' UpdateStream while the control is still being set up.
            AddEventHandlers()
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' A dependency property, so bindings see each replacement of the clone; AffectsArrange
        ''' asks for a new arrange pass whenever it changes.
        ''' </summary>
        Public Shared ReadOnly StreamProperty As DependencyProperty =
            DependencyProperty.Register("Stream", GetType(HeatRecoveryStream),
                                        GetType(ucHeatRecoveryInfo), New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.AffectsArrange))

        Public Property Stream As HeatRecoveryStream
            Get
                Return GetValue(StreamProperty)
            End Get
            Set(value As HeatRecoveryStream)
                SetValue(StreamProperty, value)
            End Set
        End Property

#End Region

#Region "Public Sub Method"
        Public Sub ChangeRender(Theme As Util.Form.ColorThemeType)
            'Not use here because converter use dynamicresource
        End Sub
#End Region

#Region "Private Sub Method"

        Private Sub InitializeConverters()
            ' Without a controller there is no UnitManager, so the converters are left
            ' unconfigured.
            If Me.mobjController Is Nothing Then Exit Sub

            'Initialisation du « Flowrate » (conversion)
            objFlowrateConverter.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, HeatRecoveryStream.enumStreamField.Flowrate)
            ' The value converter gets both the unit in force now and a lookup delegate, so it can
            ' ask the UnitManager for the current unit of this equipment type and field.
            objFlowrateConverter.GetUnitFor = AddressOf mobjController.UnitManager.GetUnitFor
            objFlowrateConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            objFlowrateConverter.Field = HeatRecoveryStream.enumStreamField.Flowrate

            'Initialisation du « Flowrate »
            objFlowrateUnitConverter.GetUnitFor = AddressOf mobjController.UnitManager.GetUnitFor
            ' The unit combo converter also gets SetUnitFor, so a unit chosen in the combo is
            ' written back to the UnitManager for this field.
            objFlowrateUnitConverter.SetUnitFor = AddressOf mobjController.UnitManager.SetUnitFor
            objFlowrateUnitConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            objFlowrateUnitConverter.Field = HeatRecoveryStream.enumStreamField.Flowrate

            'Initialisation du « Cp » (conversion)
            objCpConverter.Unit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, HeatRecoveryStream.enumStreamField.Substance_Cp)
            objCpConverter.GetUnitFor = AddressOf mobjController.UnitManager.GetUnitFor
            objCpConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            objCpConverter.Field = HeatRecoveryStream.enumStreamField.Substance_Cp

            'Initialisation du « Cp »
            objCpUnitConverter.GetUnitFor = AddressOf mobjController.UnitManager.GetUnitFor
            objCpUnitConverter.SetUnitFor = AddressOf mobjController.UnitManager.SetUnitFor
            objCpUnitConverter.EquipmentType = BaseEquipmentType.HEAT_RECOVERY_STREAM
            objCpUnitConverter.Field = HeatRecoveryStream.enumStreamField.Substance_Cp
        End Sub
        Private Sub PopulateFuelTypeList()

            If Me.mobjController Is Nothing Then Exit Sub
            ' Turns fuel names into fuel objects; a name for which SearchFuel returns Nothing is
            ' dropped, so the list can be shorter than the name list.
            Dim astrFuelNames As List(Of String) = Combustion.Fuel.Fuels.GenerateFuelNameList(True, True)
            Dim alstFuel As List(Of Combustion.Fuel.AFuel) = New List(Of Combustion.Fuel.AFuel)
            Dim afulCurrent As Combustion.Fuel.AFuel = Nothing
            For Each strName As String In astrFuelNames
                afulCurrent = Combustion.Fuel.Fuels.SearchFuel(strName)
                If afulCurrent IsNot Nothing Then
                    alstFuel.Add(afulCurrent)
                End If
            Next
            ' The whole list is replaced on each call, which is how OnGeneralInformationChanged
            ' refreshes it.
            cboFuelType.ItemsSource = alstFuel
        End Sub

        Private Sub PopulateStreamTypeList()
            ' Built again on each call and limited to the three process types gas, liquid and
            ' solid.
            marrStreamTypes = New Dictionary(Of StreamType.enumStreamType, String)
            marrStreamTypes.Add(StreamType.enumStreamType.ProcessGas, StreamType.StreamTypeToString(StreamType.enumStreamType.ProcessGas))
            marrStreamTypes.Add(StreamType.enumStreamType.ProcessLiquid, StreamType.StreamTypeToString(StreamType.enumStreamType.ProcessLiquid))
            marrStreamTypes.Add(StreamType.enumStreamType.ProcessSolid, StreamType.StreamTypeToString(StreamType.enumStreamType.ProcessSolid))
            cboFluidType.ItemsSource = marrStreamTypes
        End Sub

        ''' <summary>
        ''' Picks the gas, liquid or solid substance list from the stream type. The Equals check
        ''' skips reassigning ItemsSource when the same list is already shown, and any other stream
        ''' type leaves the list as it is.
        ''' </summary>
        Private Sub PopulateSubstanceList()
            If Me.Stream Is Nothing Then Exit Sub
            Select Case Stream.StreamType
                Case StreamType.enumStreamType.ProcessGas
                    If Not Substance.SubstancesInventory.GetInventory().GasSubstances().Equals(cboSubstance.ItemsSource) Then
                        cboSubstance.ItemsSource = Substance.SubstancesInventory.GetInventory().GasSubstances()
                    End If
                Case StreamType.enumStreamType.ProcessLiquid
                    If Not Substance.SubstancesInventory.GetInventory().LiquidSubstances().Equals(cboSubstance.ItemsSource) Then
                        cboSubstance.ItemsSource = Substance.SubstancesInventory.GetInventory().LiquidSubstances()
                    End If
                Case StreamType.enumStreamType.ProcessSolid
                    If Not Substance.SubstancesInventory.GetInventory().SolidSubstances().Equals(cboSubstance.ItemsSource) Then
                        cboSubstance.ItemsSource = Substance.SubstancesInventory.GetInventory().SolidSubstances()
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Saves and restores the loading flag instead of clearing it, so a call from the
        ''' constructor, where it is already True, leaves it True.
        ''' </summary>
        Private Sub PopulateUnitsList()

            '' Start setting Up the combobox
            Dim boolCurrentValue As Boolean = mboolIsLoading
            mboolIsLoading = True
            'Flowrate
            UnitsHelper.FeedUnitsToComboBox(Me.cboFlowrateUnit, MassFlow.Unit.BaseUnit, 5, Nothing)
            'Cp (Substance )
            UnitsHelper.FeedUnitsToComboBox(Me.cboCpUnit, SpecificHeat.Unit.BaseUnit, 0, Nothing)

            mboolIsLoading = boolCurrentValue
        End Sub

        ''' <summary>
        ''' RemoveEventHandlers must be called with the same delegates to detach these three
        ''' subscriptions.
        ''' </summary>
        Public Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
            AddHandler CType(mobjModel, IEquipmentsModel).EquipmentUpdated, AddressOf OnModelChanged
            AddHandler mobjController.GeneralInformationChanged, AddressOf OnGeneralInformationChanged
            AddHandler mobjController.UnitManager.UnitManagerChanged, AddressOf OnUnitManagerChanged
        End Sub

        Public Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
            RemoveHandler CType(mobjModel, IEquipmentsModel).EquipmentUpdated, AddressOf OnModelChanged
            RemoveHandler mobjController.GeneralInformationChanged, AddressOf OnGeneralInformationChanged
            RemoveHandler mobjController.UnitManager.UnitManagerChanged, AddressOf OnUnitManagerChanged
        End Sub
        Public Sub RefreshForm() Implements IMultiLangualForm.RefreshForm

        End Sub
        ''' <summary>
        ''' Keeps the current substance when its state matches the stream type; otherwise it assigns
        ''' a default of Air, Water or Aluminum_0oC. For example, switching a stream holding Water
        ''' from ProcessLiquid to ProcessGas fails the Gas state check, so Air is assigned.
        ''' </summary>
        Private Sub SelectDefaultSubstance()
            If Me.Stream Is Nothing Then Exit Sub
            If mboolIsLoading Then Exit Sub
            Select Case Stream.StreamType
                Case StreamType.enumStreamType.ProcessGas
                    If Stream.Substance IsNot Nothing AndAlso Stream.Substance.State = Substance.enumSubstanceState.Gas Then
                        Exit Sub
                    End If
                    Stream.Substance = Substance.SubstancesInventory.GetInventory().GetGasSubstance(Substance.GasSubstance.enumGasSubstance.Air)
                Case StreamType.enumStreamType.ProcessLiquid
                    If Stream.Substance IsNot Nothing AndAlso Stream.Substance.State = Substance.enumSubstanceState.Liquid Then
                        Exit Sub
                    End If
                    Stream.Substance = Substance.SubstancesInventory.GetInventory().GetLiquidSubstance(Substance.LiquidSubstance.enumLiquidSubstance.Water)
                Case StreamType.enumStreamType.ProcessSolid
                    If Stream.Substance IsNot Nothing AndAlso Stream.Substance.State = Substance.enumSubstanceState.Solid Then
                        Exit Sub
                    End If
                    Stream.Substance = Substance.SubstancesInventory.GetInventory().GetSolidSubstance(Substance.SolidSubstance.enumSolidSubstance.Aluminum_0oC)
            End Select
        End Sub

        ''' <summary>
        ''' A stream equal to the current one is ignored. Otherwise the handler is moved from the
        ''' old clone to a new clone, so edits in the form reach the model only through
        ''' OnStreamPropertyChanged and the controller.
        ''' </summary>
        Public Sub UpdateStream(ByVal NewStream As HeatRecoveryStream)
            If Stream IsNot Nothing AndAlso Stream.Equals(NewStream) Then
                Exit Sub 'No need to update
            End If
            If Stream IsNot Nothing Then
                RemoveHandler Stream.PropertyChanged, AddressOf OnStreamPropertyChanged
                ' Cleared first, so a Nothing argument, such as a failed lookup in OnModelChanged,
                ' leaves the control with no stream instead of the old clone, and mstrStreamName
                ' keeps its last value.
                Stream = Nothing
            End If

            If NewStream IsNot Nothing Then
                Stream = CType(NewStream.Clone(), HeatRecoveryStream)
                mstrStreamName = Stream.Name
                AddHandler Stream.PropertyChanged, AddressOf OnStreamPropertyChanged
            End If
        End Sub

        ''' <summary>
        ''' Also called from the constructor. The operating hours combo is cleared before its single
        ''' unit entry is added, so a language refresh replaces that entry instead of adding a
        ''' second one.
        ''' </summary>
        Public Sub UpdateFormLabels() Implements BaseFramework.View.IMultiLangualForm.UpdateFormLabels

            lbStream.Text = GetString(STR_STREAM)
            lbFlowrate.Text = GetString(STR_FLOWRATE)
            lbFluidType.Text = GetString(STR_FLUID_TYPE)
            lbSubstance.Text = GetString(STR_SUBSTANCE)
            lbSpecificHeat.Text = GetString(STR_SPECIFIC_HEAT)
            lbOperatingHours.Text = GetString(STR_OPERATING_HOURS)
            lbHotUtility.Text = GetString(STR_HOT_UTILITY)
            lbHeatingSourceUsed.Text = GetString(STR_ENERGY_SOURCE_USED)
            lbEfficacity.Text = GetString(STR_PRODUCTION_EFFICACITY)

            cboOperatingHours.Items.Clear()
            cboOperatingHours.Items.Add(GetString(STR_OPERATING_HOURS_UNIT))
            cboOperatingHours.SelectedIndex = 0

        End Sub

#End Region

#Region "Protected Sub Event"

        ''' <summary>
        ''' Three steps in order: push the combo selection to its source so the unit converter
        ''' stores the new unit, refresh the text box so it shows Cp in that unit, then rebuild Cp
        ''' as a SpecificHeat in the new unit with the same physical value. For example, 4.18 in
        ''' kJ/(kg·K) switched to J/(kg·K) becomes SpecificHeat(4180, J/(kg·K)).
        ''' </summary>
        Protected Sub OnCpUnitChanged(sender As Object, e As SelectionChangedEventArgs)

            If Me.Stream Is Nothing Then Exit Sub
            If mboolIsLoading Then Exit Sub
            If Me.mobjController Is Nothing Then Exit Sub

            Dim objBindingExpression As BindingExpression = cboCpUnit.GetBindingExpression(Selector.SelectedItemProperty)
            objBindingExpression.UpdateSource()

            Dim objBindingExpressionQty As BindingExpression = tbCp.GetBindingExpression(TextBox.TextProperty)
            objBindingExpressionQty.UpdateTarget()

            ' Set to the current value using the new unit, which is extracted using the cboCpUnit
            Dim objUnit As AUnit = Me.mobjController.UnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, HeatRecoveryStream.enumStreamField.Substance_Cp)
            Me.Stream.Substance.Cp = New SpecificHeat(CType(Me.Stream.Substance.Cp, AMeasure).Value(objUnit), objUnit)

        End Sub

        ''' <summary>
        ''' Same sequence as OnCpUnitChanged but for the flow rate: 1 kg/s switched to kg/h is
        ''' stored as MassFlow(3600, kg/h).
        ''' </summary>
        Protected Sub OnFlowrateUnitChanged(sender As Object, e As SelectionChangedEventArgs)

            If Me.Stream Is Nothing Then Exit Sub
            If mboolIsLoading Then Exit Sub
            If Me.mobjController Is Nothing Then Exit Sub

            Dim objBindingExpression As BindingExpression = cboFlowrateUnit.GetBindingExpression(Selector.SelectedItemProperty)
            objBindingExpression.UpdateSource()

            Dim objBindingExpressionQty As BindingExpression = tbFlowrate.GetBindingExpression(TextBox.TextProperty)
            objBindingExpressionQty.UpdateTarget()

            ' Set to the current value using the new unit, which is extracted using the cboFlowrateUnit
            Dim objUnit As AUnit = Me.mobjController.UnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, HeatRecoveryStream.enumStreamField.Flowrate)
            Me.Stream.FlowRate = New MassFlow(Me.Stream.FlowRate.Value(objUnit), objUnit)

        End Sub

        ''' <summary>
        ''' The fuel list is rebuilt whenever the controller reports a change in general
        ''' information.
        ''' </summary>
        Protected Sub OnGeneralInformationChanged()
            PopulateFuelTypeList()
        End Sub

        ''' <summary>
        ''' Fetches the stream from the model by its stored name; UpdateStream then ignores it if it
        ''' equals the current clone.
        ''' </summary>
        Protected Sub OnModelChanged()
            UpdateStream(mobjModel.Equipments.Find(mstrStreamName))
        End Sub

        ''' <summary>
        ''' Every property change sends the whole clone to the controller, not only the changed
        ''' property.
        ''' </summary>
        Protected Sub OnStreamPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            If Me.mobjController Is Nothing Then Exit Sub
            mobjController.UpdateEquipment(Stream, mobjModel, True)
            Dim test As New DataTemplate
        End Sub

        ''' <summary>
        ''' The substance list is filled before the default is chosen, so the combo already offers
        ''' items of the right state when the default substance is assigned.
        ''' </summary>
        Protected Sub OnStreamTypeChanged(sender As Object, e As SelectionChangedEventArgs)
            PopulateSubstanceList()
            SelectDefaultSubstance()
        End Sub

        ''' <summary>
        ''' Tells the substance converter which state to use, taken from the fluid type combo, then
        ''' pushes the selected substance to the stream by hand; this is skipped while loading.
        ''' </summary>
        Protected Sub OnSubstanceChanged(sender As Object, e As SelectionChangedEventArgs)
            If mboolIsLoading Then Exit Sub
            objSubstanceConverter.SubstanceState = CType(cboFluidType.SelectedValue, StreamType.enumStreamType)
            Dim objBindingExpression As BindingExpression = cboSubstance.GetBindingExpression(Selector.SelectedValueProperty)
            objBindingExpression.UpdateSource()
        End Sub

        ''' <summary>
        ''' A unit change goes through the same reload path as a model change.
        ''' </summary>
        Protected Sub OnUnitManagerChanged()
            OnModelChanged()
        End Sub


#End Region

    End Class


End Namespace
