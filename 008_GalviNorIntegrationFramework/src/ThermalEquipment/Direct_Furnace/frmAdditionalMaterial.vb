' Dialog that edits the additional material entries of a base and a proposed direct furnace side
' by side. For each case, a numeric spinner sets the length of that furnace's
' AdditionalMaterialInformations list; raising it appends default entries and lowering it drops
' entries from the end. Five fixed slot controls each show one list position for both cases.
' RefreshAdditionalMaterialInformation rebuilds the whole display from the two furnaces, and every
' edit path ends in it. The mboolIsLoading flag makes handlers ignore changes the code itself
' makes. Slot edits come back through ObjectUpdated, which stores the entry by index, revalidates
' that case and raises RefreshingValidation; Base and Proposed should be assigned before the form
' is shown, because the first fill happens in the Shown handler.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources

Namespace ThermalEquipment.Direct_Furnace
''' <summary>
''' Form to control the additional material factor of direct furnace
''' </summary>
<CLSCompliant(True)> _
Public Class frmAdditionalMaterial
    Inherits Form
    Implements IMultiLangualForm

#Region "Events"
    ''' <summary>
    ''' Raised after a slot control reports an edit. It carries the stack from validating only the
    ''' edited case, with the flag True for proposed and False for base.
    ''' </summary>
    Public Event RefreshingValidation As EventHandler(Of ValidationStackEventArgs)

#End Region

#Region "Attributes Declaration"
    ''' <summary>
    ''' Attribute Declaration
    ''' The direct furnaces to be managed on this form
    ''' </summary>
    Private mobjBaseDirectFurnace As IDirectFurnace = Nothing
    ''' <summary>
    ''' Either furnace may be Nothing. The count spinner for that case is then disabled, and the
    ''' add, remove and spinner handlers for it return without changes.
    ''' </summary>
    Private mobjProposedDirectFurnace As IDirectFurnace = Nothing
    ''' <summary>
    ''' Attribute Declaration
    ''' Indicate if the form is loading or not
    ''' </summary>
    Private mboolIsLoading As Boolean = False
    ''' <summary>
    ''' Supplies the color theme, the unit manager used by the unit-change handlers, and the help
    ''' file path used by ShowHelp.
    ''' </summary>
    Private mobjController As IMinimumUIFormController = Nothing
#End Region

#Region "Properties"
    ''' <summary>
    ''' The base case direct furnace
    ''' </summary>
    Public Property Base() As IDirectFurnace
        Get
            Return mobjBaseDirectFurnace
        End Get
        Set(ByVal value As IDirectFurnace)
            mobjBaseDirectFurnace = value
        End Set
    End Property

    ''' <summary>
    ''' The proposed case direct furnace
    ''' </summary>
    Public Property Proposed() As IDirectFurnace
        Get
            Return mobjProposedDirectFurnace
        End Get
        Set(ByVal value As IDirectFurnace)
            mobjProposedDirectFurnace = value
        End Set
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Initialize a new instance of frmAdditionalMaterial
    ''' </summary>
    Public Sub New(ByVal Controller As IMinimumUIFormController)
        ' The loading flag stays raised through the whole setup, so nothing done here can resize
        ' the furnace lists.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        mboolIsLoading = True
        mobjController = Controller
        Util.Form.DefaultBehavior.DefaultBehavior.InitializeForm(Me)

        ' Each slot control gets its zero-based position 0 to 4, the same list index
        ' RefreshAdditionalMaterialInformation later shows in it.
        Me.UcAdditionalMaterial1.Initialize(Controller, 0)
        Me.UcAdditionalMaterial2.Initialize(Controller, 1)
        Me.UcAdditionalMaterial3.Initialize(Controller, 2)
        Me.UcAdditionalMaterial4.Initialize(Controller, 3)
        Me.UcAdditionalMaterial5.Initialize(Controller, 4)

        ' The spinner upper bound equals MAX_ADDITIONAL_MATERIAL, so the count cannot go beyond
        ' what the five slot controls can display.
        Me.txtBaseNbFossilFuel.Maximum = DirectFurnace.MAX_ADDITIONAL_MATERIAL
        Me.txtProposedNbFossilFuel.Maximum = DirectFurnace.MAX_ADDITIONAL_MATERIAL

        ' Handlers are attached only after the spinners are configured, so setting Maximum cannot
        ' reach the ValueChanged handlers.
        AddEventHandlers()

        UpdateFormLabels()
        ' Without a controller the form keeps its designer colors.
        If mobjController IsNot Nothing Then
            ChangeRender(mobjController.ColorTheme)
        End If

        mboolIsLoading = False
    End Sub
#End Region

#Region "Procedures"
    ''' <summary>
    ''' Appends one default entry to the base list unless it already holds MAX_ADDITIONAL_MATERIAL
    ''' entries, then redraws. Does nothing when Base is Nothing.
    ''' </summary>
    Private Sub AddBaseAdditionalMaterial()
        If mobjBaseDirectFurnace Is Nothing Then Exit Sub

        If mobjBaseDirectFurnace.AdditionalMaterialInformations.Count < DirectFurnace.MAX_ADDITIONAL_MATERIAL Then
            mobjBaseDirectFurnace.AdditionalMaterialInformations.Add(New DirectFurnaceAdditionalMaterialInformation)
            RefreshBase()
        End If
    End Sub

    ''' <summary>
    ''' Drops the last base entry and redraws; an empty list is left as is, so the count never goes
    ''' below zero.
    ''' </summary>
    Private Sub RemoveBaseAdditionalMaterial()
        If mobjBaseDirectFurnace Is Nothing Then Exit Sub

        If mobjBaseDirectFurnace.AdditionalMaterialInformations.Count > 0 Then
            mobjBaseDirectFurnace.AdditionalMaterialInformations.RemoveAt(mobjBaseDirectFurnace.AdditionalMaterialInformations.Count - 1)
            RefreshBase()
        End If
    End Sub

    ''' <summary>
    ''' Proposed counterpart of AddBaseAdditionalMaterial, capped at the same maximum.
    ''' </summary>
    Private Sub AddProposedAdditionalMaterial()
        If mobjProposedDirectFurnace Is Nothing Then Exit Sub

        If mobjProposedDirectFurnace.AdditionalMaterialInformations.Count < DirectFurnace.MAX_ADDITIONAL_MATERIAL Then
            mobjProposedDirectFurnace.AdditionalMaterialInformations.Add(New DirectFurnaceAdditionalMaterialInformation)
            RefreshProposed()
        End If
    End Sub

    ''' <summary>
    ''' Proposed counterpart of RemoveBaseAdditionalMaterial; it removes only from the end of the
    ''' list.
    ''' </summary>
    Private Sub RemoveProposedAdditionalMaterial()
        If mobjProposedDirectFurnace Is Nothing Then Exit Sub

        If mobjProposedDirectFurnace.AdditionalMaterialInformations.Count > 0 Then
            mobjProposedDirectFurnace.AdditionalMaterialInformations.RemoveAt(mobjProposedDirectFurnace.AdditionalMaterialInformations.Count - 1)
            RefreshProposed()
        End If
    End Sub

    ''' <summary>
    ''' Redraws the spinners and all five slot controls from the current lists. A missing furnace or
    ''' list counts as zero entries. Slot i is shown when either case has more than i entries.
    ''' Within a shown slot, each side is enabled only when its own case has more than i entries. An
    ''' enabled side gets a new object built from list entry i, and then its validation display is
    ''' refreshed.
    ''' </summary>
    Private Sub RefreshAdditionalMaterialInformation()
        mboolIsLoading = True
        Dim intBaseNbFuel As Integer = 0
        Dim boolBaseNbEnabled As Boolean = False
        If mobjBaseDirectFurnace IsNot Nothing AndAlso mobjBaseDirectFurnace.AdditionalMaterialInformations IsNot Nothing Then
            intBaseNbFuel = mobjBaseDirectFurnace.AdditionalMaterialInformations.Count

            boolBaseNbEnabled = mobjBaseDirectFurnace.AdditionalMaterialInformations.Count > 0
        End If
        Dim intProposedNbFuel As Integer = 0
        If (mobjProposedDirectFurnace IsNot Nothing) AndAlso (mobjProposedDirectFurnace.AdditionalMaterialInformations IsNot Nothing) Then
            intProposedNbFuel = mobjProposedDirectFurnace.AdditionalMaterialInformations.Count
            If boolBaseNbEnabled = False Then boolBaseNbEnabled = mobjProposedDirectFurnace.AdditionalMaterialInformations.Count > 0
        End If
        ' A spinner is enabled whenever its furnace exists, even with an empty list, so the user
        ' can grow the list from zero.
        If mobjBaseDirectFurnace Is Nothing Then txtBaseNbFossilFuel.Enabled = False Else txtBaseNbFossilFuel.Enabled = True
        If mobjProposedDirectFurnace Is Nothing Then txtProposedNbFossilFuel.Enabled = False Else txtProposedNbFossilFuel.Enabled = True
        ' Spinner values are written with the flag raised, so the ValueChanged handlers return
        ' instead of resizing the lists to the values just read from them.
        mboolIsLoading = True
        txtBaseNbFossilFuel.Value = intBaseNbFuel
        txtProposedNbFossilFuel.Value = intProposedNbFuel
        mboolIsLoading = False
        ' Example: base has 3 entries and proposed has 1, so the max is 3. Slot 1 enables both
        ' sides, slots 2 and 3 enable only the base side, and slots 4 and 5 are hidden.
        Dim MaxNbFuel As Integer = Math.Max(intBaseNbFuel, intProposedNbFuel)
        If MaxNbFuel > 0 Then
            UcAdditionalMaterial1.Visible = True
            If intBaseNbFuel > 0 Then
                UcAdditionalMaterial1.Base = New DirectFurnaceAdditionalMaterialInformation(mobjBaseDirectFurnace.AdditionalMaterialInformations(0))
                UcAdditionalMaterial1.EnableBase = True
                UcAdditionalMaterial1.RefreshValidationBase()
            Else
                UcAdditionalMaterial1.EnableBase = False
            End If
            If intProposedNbFuel > 0 Then
                UcAdditionalMaterial1.Proposed = New DirectFurnaceAdditionalMaterialInformation(mobjProposedDirectFurnace.AdditionalMaterialInformations(0))
                UcAdditionalMaterial1.EnableProposed = True
                UcAdditionalMaterial1.RefreshValidationProposed()
            Else
                UcAdditionalMaterial1.EnableProposed = False
            End If
        Else
            ' When both lists are empty, slot 1 still stays visible with both sides disabled,
            ' while slots 2 to 5 are hidden.
            UcAdditionalMaterial1.Visible = True
            UcAdditionalMaterial1.EnableBase = False
            UcAdditionalMaterial1.EnableProposed = False
        End If
        If MaxNbFuel > 1 Then
            UcAdditionalMaterial2.Visible = True
            If intBaseNbFuel > 1 Then
                UcAdditionalMaterial2.EnableBase = True
                UcAdditionalMaterial2.Base = New DirectFurnaceAdditionalMaterialInformation(mobjBaseDirectFurnace.AdditionalMaterialInformations(1))
                UcAdditionalMaterial2.RefreshValidationBase()
            Else
                UcAdditionalMaterial2.EnableBase = False
            End If
            If intProposedNbFuel > 1 Then
                UcAdditionalMaterial2.EnableProposed = True
                UcAdditionalMaterial2.Proposed = New DirectFurnaceAdditionalMaterialInformation(mobjProposedDirectFurnace.AdditionalMaterialInformations(1))
                UcAdditionalMaterial2.RefreshValidationProposed()
            Else
                UcAdditionalMaterial2.EnableProposed = False
            End If
        Else
            UcAdditionalMaterial2.Visible = False
        End If
        If MaxNbFuel > 2 Then
            UcAdditionalMaterial3.Visible = True
            If intBaseNbFuel > 2 Then
                UcAdditionalMaterial3.EnableBase = True
                UcAdditionalMaterial3.Base = New DirectFurnaceAdditionalMaterialInformation(mobjBaseDirectFurnace.AdditionalMaterialInformations(2))
                UcAdditionalMaterial3.RefreshValidationBase()
            Else
                UcAdditionalMaterial3.EnableBase = False
            End If
            If intProposedNbFuel > 2 Then
                UcAdditionalMaterial3.EnableProposed = True
                UcAdditionalMaterial3.Proposed = New DirectFurnaceAdditionalMaterialInformation(mobjProposedDirectFurnace.AdditionalMaterialInformations(2))
                UcAdditionalMaterial3.RefreshValidationProposed()
            Else
                UcAdditionalMaterial3.EnableProposed = False
            End If
        Else
            UcAdditionalMaterial3.Visible = False
        End If
        If MaxNbFuel > 3 Then
            UcAdditionalMaterial4.Visible = True
            If intBaseNbFuel > 3 Then
                UcAdditionalMaterial4.EnableBase = True
                UcAdditionalMaterial4.Base = New DirectFurnaceAdditionalMaterialInformation(mobjBaseDirectFurnace.AdditionalMaterialInformations(3))
                UcAdditionalMaterial4.RefreshValidationBase()
            Else
                UcAdditionalMaterial4.EnableBase = False
            End If
            If intProposedNbFuel > 3 Then
                UcAdditionalMaterial4.EnableProposed = True
                UcAdditionalMaterial4.Proposed = New DirectFurnaceAdditionalMaterialInformation(mobjProposedDirectFurnace.AdditionalMaterialInformations(3))
                UcAdditionalMaterial4.RefreshValidationProposed()
            Else
                UcAdditionalMaterial4.EnableProposed = False
            End If
        Else
            UcAdditionalMaterial4.Visible = False
        End If
        If MaxNbFuel > 4 Then
            UcAdditionalMaterial5.Visible = True
            If intBaseNbFuel > 4 Then
                UcAdditionalMaterial5.EnableBase = True
                UcAdditionalMaterial5.Base = New DirectFurnaceAdditionalMaterialInformation(mobjBaseDirectFurnace.AdditionalMaterialInformations(4))
                UcAdditionalMaterial5.RefreshValidationBase()
            Else
                UcAdditionalMaterial5.EnableBase = False
            End If
            If intProposedNbFuel > 4 Then
                UcAdditionalMaterial5.EnableProposed = True
                UcAdditionalMaterial5.Proposed = New DirectFurnaceAdditionalMaterialInformation(mobjProposedDirectFurnace.AdditionalMaterialInformations(4))
                UcAdditionalMaterial5.RefreshValidationProposed()
            Else
                UcAdditionalMaterial5.EnableProposed = False
            End If
        Else
            UcAdditionalMaterial5.Visible = False
        End If
        ' The flag is lowered at the end even if a caller had raised it before the call.
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Method to Add Event Handlers
    ''' </summary>
    Private Sub AddEventHandlers() Implements IForm.AddEventHandlers
        AddHandler Me.cmdOK.Click, AddressOf cmdOK_Click
        AddHandler Me.cmdCancel.Click, AddressOf cmdCancel_Click

        AddHandler Me.Shown, AddressOf Me_Shown

        AddHandler Me.txtBaseNbFossilFuel.ValueChanged, AddressOf BaseNbAdditionalMaterial_ValueChanged
        AddHandler Me.txtProposedNbFossilFuel.ValueChanged, AddressOf ProposedNbAdditionalMaterial_ValueChanged

        AddHandler Me.UcAdditionalMaterial1.ObjectUpdated, AddressOf ucAdditionalMaterial_ObjectUpdated
        AddHandler Me.UcAdditionalMaterial2.ObjectUpdated, AddressOf ucAdditionalMaterial_ObjectUpdated
        AddHandler Me.UcAdditionalMaterial3.ObjectUpdated, AddressOf ucAdditionalMaterial_ObjectUpdated
        AddHandler Me.UcAdditionalMaterial4.ObjectUpdated, AddressOf ucAdditionalMaterial_ObjectUpdated
        AddHandler Me.UcAdditionalMaterial5.ObjectUpdated, AddressOf ucAdditionalMaterial_ObjectUpdated

        AddHandler Me.cmdHelpNumberOfAdditionalMaterials.MouseEnter, AddressOf Me.ShowHandCursor
        AddHandler Me.cmdHelpNumberOfAdditionalMaterials.Click, AddressOf Me.ShowHelp
        AddHandler Me.cmdHelpNumberOfAdditionalMaterials.MouseLeave, AddressOf Me.ShowDefaultCursor
    End Sub

    ''' <summary>
    ''' Detaches nothing; the handlers attached above stay attached for the life of the form.
    ''' </summary>
    Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers
    End Sub

#End Region

    ''' <summary>
    ''' Accepts either the custom combo box, in which case its inner ComboBox1 is read, or a plain
    ''' ComboBox; any other sender is ignored. The chosen latent heat unit is stored with the unit
    ''' manager for this furnace property, and both cases are then redrawn. The loading flag stops
    ''' combo events fired during the update from running this handler again.
    ''' </summary>
    Private Sub AdditionalMaterialFusingLatentHeat_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading = True Then Exit Sub
        mboolIsLoading = True

        Dim box As System.Windows.Forms.ComboBox = Nothing
        If TypeOf sender Is CustomControl.ucCoolCombobox Then
            Dim objucCMB As CustomControl.ucCoolCombobox = DirectCast(sender, CustomControl.ucCoolCombobox)
            box = objucCMB.ComboBox1
        ElseIf TypeOf sender Is System.Windows.Forms.ComboBox Then
            box = DirectCast(sender, System.Windows.Forms.ComboBox)
        Else
            mboolIsLoading = False
            Exit Sub
        End If

        ' SelectedItem is Nothing when no item is selected, and in that case the base unit is
        ' stored.
        Dim lht As Units.LatentHeat.Unit = CType(box.SelectedItem, Units.LatentHeat.Unit)
        If lht Is Nothing Then lht = Units.LatentHeat.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.AdditionalMaterialFusingLatentHeat, lht)

        ' The flag is lowered before the redraw, because RefreshAdditionalMaterialInformation
        ' raises and lowers it by itself. With both furnaces present, the full redraw runs twice.
        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then RefreshBase()
        If mobjProposedDirectFurnace IsNot Nothing Then RefreshProposed()
    End Sub

    ''' <summary>
    ''' Same pattern as the latent heat handler, storing a temperature unit for the fusing
    ''' temperature property.
    ''' </summary>
    Private Sub AdditionalMaterialFusingTemperature_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading = True Then Exit Sub
        mboolIsLoading = True

        Dim box As System.Windows.Forms.ComboBox = Nothing
        If TypeOf sender Is CustomControl.ucCoolCombobox Then
            Dim objucCMB As CustomControl.ucCoolCombobox = DirectCast(sender, CustomControl.ucCoolCombobox)
            box = objucCMB.ComboBox1
        ElseIf TypeOf sender Is System.Windows.Forms.ComboBox Then
            box = DirectCast(sender, System.Windows.Forms.ComboBox)
        Else
            mboolIsLoading = False
            Exit Sub
        End If

        Dim lUnit As Units.Temperature.Unit = CType(box.SelectedItem, Units.Temperature.Unit)
        If lUnit Is Nothing Then lUnit = Units.Temperature.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.AdditionalMaterialFusingTemperature, lUnit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then RefreshBase()
        If mobjProposedDirectFurnace IsNot Nothing Then RefreshProposed()
    End Sub

    ''' <summary>
    ''' Same pattern, storing a mass flow unit for the additional material flow rate.
    ''' </summary>
    Private Sub AdditionalMaterialFlowrate_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading = True Then Exit Sub
        mboolIsLoading = True

        Dim box As System.Windows.Forms.ComboBox = Nothing
        If TypeOf sender Is CustomControl.ucCoolCombobox Then
            Dim objucCMB As CustomControl.ucCoolCombobox = DirectCast(sender, CustomControl.ucCoolCombobox)
            box = objucCMB.ComboBox1
        ElseIf TypeOf sender Is System.Windows.Forms.ComboBox Then
            box = DirectCast(sender, System.Windows.Forms.ComboBox)
        Else
            mboolIsLoading = False
            Exit Sub
        End If

        Dim lUnit As Units.MassFlow.Unit = CType(box.SelectedItem, Units.MassFlow.Unit)
        If lUnit Is Nothing Then lUnit = Units.MassFlow.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.AdditionalMaterialFlowrate, lUnit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then RefreshBase()
        If mobjProposedDirectFurnace IsNot Nothing Then RefreshProposed()
    End Sub


    ''' <summary>
    ''' Same pattern, storing a temperature unit for the additional material temperature. This is a
    ''' separate setting from the fusing temperature.
    ''' </summary>
    Private Sub AdditionalMaterialTemperature_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading = True Then Exit Sub
        mboolIsLoading = True

        Dim box As System.Windows.Forms.ComboBox = Nothing
        If TypeOf sender Is CustomControl.ucCoolCombobox Then
            Dim objucCMB As CustomControl.ucCoolCombobox = DirectCast(sender, CustomControl.ucCoolCombobox)
            box = objucCMB.ComboBox1
        ElseIf TypeOf sender Is System.Windows.Forms.ComboBox Then
            box = DirectCast(sender, System.Windows.Forms.ComboBox)
        Else
            mboolIsLoading = False
            Exit Sub
        End If

        Dim lUnit As Units.Temperature.Unit = CType(box.SelectedItem, Units.Temperature.Unit)
        If lUnit Is Nothing Then lUnit = Units.Temperature.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.AdditionalMaterialTemperature, lUnit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then RefreshBase()
        If mobjProposedDirectFurnace IsNot Nothing Then RefreshProposed()
    End Sub

    ''' <summary>
    ''' Same pattern, storing a specific heat unit for the Cp property.
    ''' </summary>
    Private Sub AdditionalMaterialCp_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading = True Then Exit Sub
        mboolIsLoading = True

        Dim box As System.Windows.Forms.ComboBox = Nothing
        If TypeOf sender Is CustomControl.ucCoolCombobox Then
            Dim objucCMB As CustomControl.ucCoolCombobox = DirectCast(sender, CustomControl.ucCoolCombobox)
            box = objucCMB.ComboBox1
        ElseIf TypeOf sender Is System.Windows.Forms.ComboBox Then
            box = DirectCast(sender, System.Windows.Forms.ComboBox)
        Else
            mboolIsLoading = False
            Exit Sub
        End If

        Dim lUnit As Units.SpecificHeat.Unit = CType(box.SelectedItem, Units.SpecificHeat.Unit)
        If lUnit Is Nothing Then lUnit = Units.SpecificHeat.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.AdditionalMaterialCp, lUnit)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then RefreshBase()
        If mobjProposedDirectFurnace IsNot Nothing Then RefreshProposed()
    End Sub

    ''' <summary>
    ''' Same pattern, storing a latent heat unit for the energy of the reacting material.
    ''' </summary>
    Private Sub AdditionalMaterialEnergyReactingMaterial_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading = True Then Exit Sub
        mboolIsLoading = True

        Dim box As System.Windows.Forms.ComboBox = Nothing
        If TypeOf sender Is CustomControl.ucCoolCombobox Then
            Dim objucCMB As CustomControl.ucCoolCombobox = DirectCast(sender, CustomControl.ucCoolCombobox)
            box = objucCMB.ComboBox1
        ElseIf TypeOf sender Is System.Windows.Forms.ComboBox Then
            box = DirectCast(sender, System.Windows.Forms.ComboBox)
        Else
            mboolIsLoading = False
            Exit Sub
        End If

        Dim lht As Units.LatentHeat.Unit = CType(box.SelectedItem, Units.LatentHeat.Unit)
        If lht Is Nothing Then lht = Units.LatentHeat.Unit.BaseUnit
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.AdditionalMaterialEnergyReactingMaterial, lht)

        mboolIsLoading = False

        If mobjBaseDirectFurnace IsNot Nothing Then RefreshBase()
        If mobjProposedDirectFurnace IsNot Nothing Then RefreshProposed()
    End Sub

#Region "Handles"
    ''' <summary>
    ''' Only sets the result and closes. Spinner and slot edits have already been written into the
    ''' Base and Proposed lists, so Cancel does not revert them; any rollback is up to the caller.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' The first display happens here. Suspending layout lets all the visibility changes on the
    ''' five slots settle in a single layout pass.
    ''' </summary>
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As EventArgs)
        Me.SuspendLayout()
        RefreshAdditionalMaterialInformation()
        Me.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' To validate the Base 
    ''' </summary>
    Public Function ValidateBase(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
        If ValidationItems Is Nothing Then ValidationItems = New Stack(Of ValidationItem)
        If mobjBaseDirectFurnace IsNot Nothing Then
            ValidationItems = mobjBaseDirectFurnace.ValidateEquipment(ResourcesUtil.GetString(900, LanguageSelection.DefaultLanguage), ValidationItems)
            If mobjBaseDirectFurnace.AdditionalMaterialInformations.Count > 0 Then UcAdditionalMaterial1.RefreshValidationBase()
            If mobjBaseDirectFurnace.AdditionalMaterialInformations.Count > 1 Then UcAdditionalMaterial2.RefreshValidationBase()
            If mobjBaseDirectFurnace.AdditionalMaterialInformations.Count > 2 Then UcAdditionalMaterial3.RefreshValidationBase()
            If mobjBaseDirectFurnace.AdditionalMaterialInformations.Count > 3 Then UcAdditionalMaterial4.RefreshValidationBase()
            If mobjBaseDirectFurnace.AdditionalMaterialInformations.Count > 4 Then UcAdditionalMaterial5.RefreshValidationBase()
        End If
        Return ValidationItems
    End Function
    ''' <summary>
    ''' Method to validate the form
    ''' </summary>
    Public Function ValidateForm(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of ValidationItem)
        ' Base is validated first and proposed second on the same stack, so proposed items end up
        ' on top when the stack is popped.
        ValidationItems = ValidateBase(ValidationItems)
        ValidationItems = ValidateProposed(ValidationItems)
        Return ValidationItems
    End Function

    ''' <summary>
    ''' Mirror of ValidateBase for the proposed furnace, labelled with resource string 901.
    ''' </summary>
    Public Function ValidateProposed(Optional ByVal ValidationItems As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
        If ValidationItems Is Nothing Then ValidationItems = New Stack(Of ValidationItem)
        If mobjProposedDirectFurnace IsNot Nothing Then
            ValidationItems = mobjProposedDirectFurnace.ValidateEquipment(ResourcesUtil.GetString(901, LanguageSelection.DefaultLanguage), ValidationItems)
            If mobjProposedDirectFurnace.AdditionalMaterialInformations.Count > 0 Then UcAdditionalMaterial1.RefreshValidationProposed()
            If mobjProposedDirectFurnace.AdditionalMaterialInformations.Count > 1 Then UcAdditionalMaterial2.RefreshValidationProposed()
            If mobjProposedDirectFurnace.AdditionalMaterialInformations.Count > 2 Then UcAdditionalMaterial3.RefreshValidationProposed()
            If mobjProposedDirectFurnace.AdditionalMaterialInformations.Count > 3 Then UcAdditionalMaterial4.RefreshValidationProposed()
            If mobjProposedDirectFurnace.AdditionalMaterialInformations.Count > 4 Then UcAdditionalMaterial5.RefreshValidationProposed()
        End If
        Return ValidationItems
    End Function
    ''' <summary>
    ''' Delegates to the full redraw, so it also updates the proposed side.
    ''' </summary>
    Private Sub RefreshBase()
        RefreshAdditionalMaterialInformation()
    End Sub

    ''' <summary>
    ''' Also a full redraw; calling it right after RefreshBase repeats the same work.
    ''' </summary>
    Private Sub RefreshProposed()
        RefreshAdditionalMaterialInformation()

    End Sub

    ''' <summary>
    ''' The stacks returned by the two validations are discarded here. They are called only so that
    ''' the slot controls refresh their validation displays.
    ''' </summary>
    Private Sub RefreshForm() Implements IForm.RefreshForm
        RefreshBase()
        ValidateBase(Nothing)
        RefreshProposed()
        ValidateProposed(Nothing)
    End Sub

    ''' <summary>
    ''' Indexes outside 0 to MAX_ADDITIONAL_MATERIAL - 1 are ignored. Inside that range, e.Value is
    ''' cast to the entry type and stored at e.Index only when the list already has that position.
    ''' For example, with Count 2 and Index 2 nothing is stored, yet validation still runs and the
    ''' event is still raised. The display is not redrawn here.
    ''' </summary>
    Private Sub ucAdditionalMaterial_ObjectUpdated(ByVal sender As Object, ByVal e As AdditionalMaterialUpdateEventArgs)
        If (e.Index > -1) = False Or (e.Index >= DirectFurnace.MAX_ADDITIONAL_MATERIAL) = True Then Exit Sub
        If e.IsProposed Then
            If mobjProposedDirectFurnace.AdditionalMaterialInformations.Count - 1 >= e.Index Then
                mobjProposedDirectFurnace.AdditionalMaterialInformations(e.Index) = DirectCast(e.Value, DirectFurnaceAdditionalMaterialInformation)
            End If
            ' Only the edited case is validated, on a fresh stack, and that stack is passed on in
            ' the event.
            Dim lstItems = ValidateProposed()
            Dim evnt As New ValidationStackEventArgs(lstItems, True)
            RaiseEvent RefreshingValidation(Me, evnt)
        Else
            If mobjBaseDirectFurnace.AdditionalMaterialInformations.Count - 1 >= e.Index Then
                mobjBaseDirectFurnace.AdditionalMaterialInformations(e.Index) = DirectCast(e.Value, DirectFurnaceAdditionalMaterialInformation)
            End If
            Dim lstItems = ValidateBase()
            Dim evnt As New ValidationStackEventArgs(lstItems, False)
            RaiseEvent RefreshingValidation(Me, evnt)
        End If
    End Sub

    ''' <summary>
    ''' Resizes the base list to the spinner value. For example, value 4 with 2 entries appends two
    ''' default entries, and value 1 with 3 entries removes the last two. Entries removed this way
    ''' are gone, even if the count is raised again later. Changes made while the flag is raised,
    ''' such as during a redraw, are ignored.
    ''' </summary>
    Private Sub BaseNbAdditionalMaterial_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mobjBaseDirectFurnace Is Nothing Then Exit Sub
        If mboolIsLoading = True Then Exit Sub
        While txtBaseNbFossilFuel.Value > mobjBaseDirectFurnace.AdditionalMaterialInformations.Count
            mobjBaseDirectFurnace.AdditionalMaterialInformations.Add(New DirectFurnaceAdditionalMaterialInformation)
        End While
        While txtBaseNbFossilFuel.Value < mobjBaseDirectFurnace.AdditionalMaterialInformations.Count
            mobjBaseDirectFurnace.AdditionalMaterialInformations.RemoveAt(mobjBaseDirectFurnace.AdditionalMaterialInformations.Count - 1)
        End While
        RefreshBase()
    End Sub

    ''' <summary>
    ''' Proposed counterpart of the base count handler, with the same grow-at-end and
    ''' shrink-from-end rules.
    ''' </summary>
    Private Sub ProposedNbAdditionalMaterial_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mobjProposedDirectFurnace Is Nothing Then Exit Sub
        If mboolIsLoading = True Then Exit Sub
        While txtProposedNbFossilFuel.Value > mobjProposedDirectFurnace.AdditionalMaterialInformations.Count
            mobjProposedDirectFurnace.AdditionalMaterialInformations.Add(New DirectFurnaceAdditionalMaterialInformation)
        End While

        While txtProposedNbFossilFuel.Value < mobjProposedDirectFurnace.AdditionalMaterialInformations.Count
            mobjProposedDirectFurnace.AdditionalMaterialInformations.RemoveAt(mobjProposedDirectFurnace.AdditionalMaterialInformations.Count - 1)
        End While
        RefreshProposed()
    End Sub

    ''' <summary>
    ''' Sets the cursor on the whole form, not only on the help button.
    ''' </summary>
    Private Sub ShowHandCursor(ByVal sender As Object, ByVal e As EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub ShowDefaultCursor(ByVal sender As Object, ByVal e As EventArgs)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Takes the help topic from the Tag of a PictureBox or collapsible panel sender. For any other
    ''' sender, or a missing or empty tag, no help is shown. Otherwise the topic opens in the
    ''' controller's help file through the Help.ShowHelp topic navigator.
    ''' </summary>
    Private Sub ShowHelp(ByVal sender As Object, ByVal e As EventArgs)
        Dim strTag As String = ""
        Dim strHelpFile As String = ""
        If TypeOf sender Is PictureBox Then
            Dim obj As PictureBox = DirectCast(sender, PictureBox)
            If obj.Tag Is Nothing Then Exit Sub
            strTag = obj.Tag.ToString
        ElseIf TypeOf sender Is CustomControl.ucCollapsiblePanel Then
            Dim obj As CustomControl.ucCollapsiblePanel = DirectCast(sender, CustomControl.ucCollapsiblePanel)
            If obj.Tag Is Nothing Then Exit Sub
            strTag = obj.Tag.ToString
        End If
        If Util.IsNullOrEmptyString(strTag) = True Then Exit Sub
        strHelpFile = mobjController.HelpFilePath
        Help.ShowHelp(Me, strHelpFile, HelpNavigator.Topic, strTag)
    End Sub
#End Region

    ''' <summary>
    ''' Sets the form colors from the theme, applies the theme to the named panels and both
    ''' spinners, and passes it to each of the five slot controls.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As Util.Form.ColorThemeType)
        BackColor = Util.Form.ColorTheme.WindowColor(Theme)
        ForeColor = Util.Form.ColorTheme.ForeColor(Theme)
        Util.Form.ColorTheme.ApplyThemeTo(Me.Panel1, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(Me.FlowLayoutPanel6, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(Me.UcCollapsiblePanelAdditionalMaterials, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(Me.txtBaseNbFossilFuel, Theme)
        Util.Form.ColorTheme.ApplyThemeTo(Me.txtProposedNbFossilFuel, Theme)
        Me.UcAdditionalMaterial1.ChangeRender(Theme)
        Me.UcAdditionalMaterial2.ChangeRender(Theme)
        Me.UcAdditionalMaterial3.ChangeRender(Theme)
        Me.UcAdditionalMaterial4.ChangeRender(Theme)
        Me.UcAdditionalMaterial5.ChangeRender(Theme)
    End Sub

    ''' <summary>
    ''' Reads each caption from the resource strings by id in the default language. The title id is
    ''' used for both the window caption and the panel header.
    ''' </summary>
    Public Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
        Me.Text = ResourcesUtil.GetString(STR_ADDITIONAL_MATERIAL_TITLE, LanguageSelection.DefaultLanguage)
        UcCollapsiblePanelAdditionalMaterials.HeaderTitle = ResourcesUtil.GetString(STR_ADDITIONAL_MATERIAL_TITLE, LanguageSelection.DefaultLanguage)
        lblXNbAdditionalMaterials.Text = ResourcesUtil.GetString(STR_NB_ADDITIONAL_MATERIAL, LanguageSelection.DefaultLanguage)
        cmdOK.Text = ResourcesUtil.GetString(STR_OK, LanguageSelection.DefaultLanguage)
        cmdCancel.Text = ResourcesUtil.GetString(STR_CANCEL, LanguageSelection.DefaultLanguage)
    End Sub

    ''' <summary>
    ''' Resource string ids passed to ResourcesUtil.GetString. The title id is public, while the
    ''' rest are used only inside this form.
    ''' </summary>
    Public Const STR_ADDITIONAL_MATERIAL_TITLE As Integer = 10500
    Private Const STR_NB_ADDITIONAL_MATERIAL As Integer = 10501
    Private Const STR_OK As Integer = 3604
    Private Const STR_CANCEL As Integer = 3605

End Class
End Namespace
