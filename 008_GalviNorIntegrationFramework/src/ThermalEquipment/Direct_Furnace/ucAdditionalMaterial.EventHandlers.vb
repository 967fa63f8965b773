' Handles the events and refresh logic of a user control that edits one additional-material entry
' of a direct furnace, shown as a base copy and a proposed copy side by side. Unit combo changes
' store the chosen unit in the controller's unit manager under the direct-furnace equipment type,
' then redraw whichever copies are loaded. Field edits validate the affected copy and raise
' ObjectUpdated, which carries the control's index, the material object and a proposed flag. The
' shared mboolIsLoading flag makes every handler return at once, so code that fills the controls
' can set it to keep these handlers from firing. The validation refresh methods reset every field
' to the valid colour, then recolour the fields that ValidateEquipment reports.
Option Strict On
Option Explicit On
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports Constants = GalviNor.Util.Constants
Namespace ThermalEquipment.Direct_Furnace
Partial Public Class ucAdditionalMaterial
    Inherits System.Windows.Forms.UserControl
    Implements IMultiLangualForm


#Region " Local Variables "
#End Region

#Region "Language Constants"
#End Region

#Region " Controls "
#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' Flow-rate unit change. The combo's selected item is cast straight to a mass-flow unit, so an
    ''' item of any other type would throw here. The flag is already False when the code reaches the
    ''' reset below, because the guard returns otherwise.
    ''' </summary>
    Private Sub AdditionalMaterialFlowrate_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        Dim objUnit As Units.MassFlow.Unit = DirectCast(UcCoolFlowrate.ComboBox1.SelectedItem, Units.MassFlow.Unit)
        ' With nothing selected, the base unit is used, so SetUnitFor never receives Nothing.
        If IsNothing(objUnit) Then objUnit = Units.MassFlow.Unit.BaseUnit

        ' The unit is stored under the pair of equipment type and property ID. The refreshes run
        ' afterwards, so a redraw that reads the unit manager sees the new choice.
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.AdditionalMaterialFlowrate, objUnit)
        mboolIsLoading = False
        ' Each side is redrawn only if its material object exists; a control holding only a base
        ' material refreshes just the base side.
        If Not mobjBaseAdditionalMaterial Is Nothing Then RefreshBase()
        If Not mobjProposedAdditionalMaterial Is Nothing Then RefreshProposed()
    End Sub

    ''' <summary>
    ''' Same sequence as the flow-rate handler, for the temperature field's unit combo and property
    ''' ID.
    ''' </summary>
    Private Sub AdditionalMaterialTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        Dim objUnit As Units.Temperature.Unit = DirectCast(UcCoolTemperature.ComboBox1.SelectedItem, Units.Temperature.Unit)
        If IsNothing(objUnit) Then objUnit = Units.Temperature.Unit.BaseUnit

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.AdditionalMaterialTemperature, objUnit)
        mboolIsLoading = False
        If Not mobjBaseAdditionalMaterial Is Nothing Then RefreshBase()
        If Not mobjProposedAdditionalMaterial Is Nothing Then RefreshProposed()
    End Sub

    ''' <summary>
    ''' Same sequence again, for the specific-heat (Cp) unit combo.
    ''' </summary>
    Private Sub AdditionalMaterialCp_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        Dim objUnit As Units.SpecificHeat.Unit = DirectCast(UcCoolCp.ComboBox1.SelectedItem, Units.SpecificHeat.Unit)
        If IsNothing(objUnit) Then objUnit = Units.SpecificHeat.Unit.BaseUnit

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.AdditionalMaterialCp, objUnit)
        mboolIsLoading = False
        If Not mobjBaseAdditionalMaterial Is Nothing Then RefreshBase()
        If Not mobjProposedAdditionalMaterial Is Nothing Then RefreshProposed()
    End Sub

    ''' <summary>
    ''' Same sequence again, for the latent-heat unit of the reacting-material energy field.
    ''' </summary>
    Private Sub AdditionalMaterialEnergyReactingMaterial_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        Dim objUnit As Units.LatentHeat.Unit = DirectCast(UcCoolEnergyReactingMaterial.ComboBox1.SelectedItem, Units.LatentHeat.Unit)
        If IsNothing(objUnit) Then objUnit = Units.LatentHeat.Unit.BaseUnit

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.AdditionalMaterialEnergyReactingMaterial, objUnit)
        mboolIsLoading = False
        If Not mobjBaseAdditionalMaterial Is Nothing Then RefreshBase()
        If Not mobjProposedAdditionalMaterial Is Nothing Then RefreshProposed()
    End Sub

    ''' <summary>
    ''' Commits an edit to the base copy. Nothing happens while loading or when no base material is
    ''' set. Validation runs before the event, so listeners receive the object after it has been
    ''' checked. The original sender is passed through, so listeners see the control that was
    ''' edited.
    ''' </summary>
    Private Sub BaseEquipmentchanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Return
        If mobjBaseAdditionalMaterial Is Nothing Then Return
        ValidateBase()
        ' The False flag marks this update as belonging to the base copy.
        Dim objF As New AdditionalMaterialUpdateEventArgs(mintIndex, mobjBaseAdditionalMaterial, False)
        RaiseEvent ObjectUpdated(sender, objF)
    End Sub

    ''' <summary>
    ''' Mirror of the base handler for the proposed copy; the event args carry True as the proposed
    ''' flag.
    ''' </summary>
    Private Sub ProposedEquipmentChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mboolIsLoading Then Return
        If mobjProposedAdditionalMaterial Is Nothing Then Return
        ValidateProposed()
        Dim objF As New AdditionalMaterialUpdateEventArgs(mintIndex, mobjProposedAdditionalMaterial, True)
        RaiseEvent ObjectUpdated(sender, objF)
    End Sub

    ''' <summary>
    ''' Key filter for base fields. Enter commits the edit and then moves focus. Any other character
    ''' is kept only if util.IsValidDigit accepts it.
    ''' </summary>
    Private Sub BaseKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' ChrW(Keys.Enter) is character 13, the carriage return that KeyPress delivers for the
        ' Enter key.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            ' Marking Enter handled stops the text box from processing it itself.
            e.Handled = True
            ' The KeyPressEventArgs is passed on as the plain EventArgs that the commit handler
            ' expects.
            BaseEquipmentchanged(sender, e)

            If TypeOf sender Is Control Then
                Dim ctl As Control
                ctl = DirectCast(sender, Control)
                ' The arguments mean: move forward, stop only at tab stops, include nested
                ' controls, and wrap from the last control to the first.
                SelectNextControl(ctl, True, True, True, True)
            End If

        ElseIf Not util.IsValidDigit(e.KeyChar) Then
            ' A handled character is discarded and never reaches the text box.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as the base version, but Enter commits to the proposed copy.
    ''' </summary>
    Private Sub ProposedKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            e.Handled = True
            ProposedEquipmentChanged(sender, e)
            If TypeOf sender Is Control Then
                Dim ctl As Control
                ctl = DirectCast(sender, Control)
                SelectNextControl(ctl, True, True, True, True)
            End If
        ElseIf Not util.IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Combo-box edits on the base side commit through the same path as text edits, then also
    ''' redraw the base side, which the Enter-key path does not do.
    ''' </summary>
    Private Sub BaseCboEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        BaseEquipmentchanged(sender, e)
        Me.RefreshBase()
    End Sub

    ''' <summary>
    ''' Proposed-side counterpart: commit, then redraw the proposed side.
    ''' </summary>
    Private Sub ProposedCboEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        ProposedEquipmentChanged(sender, e)
        Me.RefreshProposed()
    End Sub

    ''' <summary>
    ''' Humidity unit change. Unlike the other unit handlers, it raises the loading flag while the
    ''' unit is stored, so any handler triggered meanwhile returns early. It clears the flag before
    ''' the redraw.
    ''' </summary>
    Private Sub AbsoluteHumidity_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        mboolIsLoading = True
        Dim objUnit As Units.DryWet.Unit = DirectCast(UcCoolHumidity.ComboBox1.SelectedItem, Units.DryWet.Unit)
        If IsNothing(objUnit) Then objUnit = DirectCast(Units.DryWet.Unit.BaseUnit, Units.DryWet.Unit)

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.AdditionalMaterialHumidity, objUnit)
        mboolIsLoading = False
        If Not mobjBaseAdditionalMaterial Is Nothing Then RefreshBase()
        If Not mobjProposedAdditionalMaterial Is Nothing Then RefreshProposed()

        ' After redrawing, each loaded copy is announced separately, base first and then proposed.
        ' Each announcement gets new args carrying its own proposed flag, so listeners are told of
        ' both copies after a humidity unit change.
        Dim objE As AdditionalMaterialUpdateEventArgs = Nothing
        If Not mobjBaseAdditionalMaterial Is Nothing Then
            objE = New AdditionalMaterialUpdateEventArgs(mintIndex, mobjBaseAdditionalMaterial, False)
            RaiseEvent ObjectUpdated(sender, objE)
        End If

        If Not mobjProposedAdditionalMaterial Is Nothing Then
            objE = New AdditionalMaterialUpdateEventArgs(mintIndex, mobjProposedAdditionalMaterial, True)
            RaiseEvent ObjectUpdated(sender, objE)
        End If
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Sets every caption by looking up its string key through ResourcesUtil, so running this again
    ''' relabels the control in the current resource language.
    ''' </summary>
    Private Sub UpdateFormLabels() Implements BaseFramework.View.IMultiLangualForm.UpdateFormLabels
        Me.lblXIndex.Text = ResourcesUtil.GetString(STR_ADDITIONAL_MATERIAL_NUMBER)
        Me.lblXCategory.Text = ResourcesUtil.GetString(STR_MATERIAL_TYPE)
        Me.lblXIsFusing.Text = ResourcesUtil.GetString(STR_FUSING)
        Me.lblXFusingLatentHeat.Text = ResourcesUtil.GetString(STR_FUSING_LATENT_HEAT)
        Me.lblXFusingTemperature.Text = ResourcesUtil.GetString(STR_FUSING_TEMPERATURE)
        Me.lblXFlowrate.Text = ResourcesUtil.GetString(STR_FLOWRATE)
        Me.lblXTemperature.Text = ResourcesUtil.GetString(STR_TEMPERATURE_IN)
        Me.lblXHumidity.Text = ResourcesUtil.GetString(STR_HUMIDITY)
        Me.lblXCp.Text = ResourcesUtil.GetString(STR_CPIN)
        Me.lblXMaterialReactingPercentage.Text = ResourcesUtil.GetString(STR_MATERIAL_REACTING)
        Me.lblXEnergyReactingMaterial.Text = ResourcesUtil.GetString(STR_ENERGY_RELEASE)
        Me.lblXPercentageFoundInEndProduct.Text = ResourcesUtil.GetString(STR_MATERIAL_IN_END_PRODUCT)
        Me.lblXCOReleased.Text = ResourcesUtil.GetString(STR_CO_RELEASED)
        Me.lblXCO2Released.Text = ResourcesUtil.GetString(STR_CO2_RELEASED)
        Me.lblXO2Released.Text = ResourcesUtil.GetString(STR_O2_RELEASED)
    End Sub

    ''' <summary>
    ''' Two passes over the base copy's controls. First, all 15 controls are reset to the valid
    ''' colour, so fields corrected since the last run lose the invalid colour. Second, each
    ''' reported problem recolours its own field. With no base material, every control stays in the
    ''' valid colour. The category combo and the fusing check box have no case below, so they are
    ''' never marked invalid.
    ''' </summary>
    Public Sub RefreshValidationBase()
        txtBaseCO2Released.ForeColor = Constants.VALID_FORECOLOR
        txtBaseCOReleased.ForeColor = Constants.VALID_FORECOLOR
        txtBaseCp.ForeColor = Constants.VALID_FORECOLOR
        txtBaseDescription.ForeColor = Constants.VALID_FORECOLOR
        txtBaseEnergyReactingMaterial.ForeColor = Constants.VALID_FORECOLOR
        txtBaseFlowrate.ForeColor = Constants.VALID_FORECOLOR
        txtBaseFusingLatentHeat.ForeColor = Constants.VALID_FORECOLOR
        txtBaseFusingTemperature.ForeColor = Constants.VALID_FORECOLOR
        txtBaseHumidity.ForeColor = Constants.VALID_FORECOLOR
        txtBaseMaterialReactingPercentage.ForeColor = Constants.VALID_FORECOLOR
        txtBaseO2Released.ForeColor = Constants.VALID_FORECOLOR
        txtBasePercentageFoundInEndProduct.ForeColor = Constants.VALID_FORECOLOR
        txtBaseTemperature.ForeColor = Constants.VALID_FORECOLOR
        cboBaseCategory.ForeColor = Constants.VALID_FORECOLOR
        chkBaseIsFusing.ForeColor = Constants.VALID_FORECOLOR

        If mobjBaseAdditionalMaterial Is Nothing Then Return
        ' The stack is emptied with Pop, so the order of items does not matter; each item
        ' recolours one control. A duplicate item repaints the same control, and a property ID
        ' with no case is ignored. Example: a stack holding a Cp item and a flow-rate item leaves
        ' txtBaseCp and txtBaseFlowrate invalid and the other 13 controls valid.
        Dim objstack As Stack(Of ValidationItem) = mobjBaseAdditionalMaterial.ValidateEquipment("", Nothing)
        Dim objValidate As New ValidationItem
        While objstack.Count > 0
            objValidate = objstack.Pop()
            Select Case objValidate.PropertyID
                Case enumDirectFurnace.AdditionalMaterialCO2Released
                    txtBaseCO2Released.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialCOReleased
                    txtBaseCOReleased.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialCp
                    txtBaseCp.ForeColor = Constants.INVALID_FORECOLOR
                ' The description box is the field for enumDirectFurnace.AdditionalMaterialDescription.
                Case enumDirectFurnace.AdditionalMaterialDescription
                    txtBaseDescription.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialEnergyReactingMaterial
                    txtBaseEnergyReactingMaterial.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialFlowrate
                    txtBaseFlowrate.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialFusingLatentHeat
                    txtBaseFusingLatentHeat.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialFusingTemperature
                    txtBaseFusingTemperature.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialHumidity
                    txtBaseHumidity.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialMaterialReactingPercentage
                    txtBaseMaterialReactingPercentage.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialO2Released
                    txtBaseO2Released.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialPercentageFoundInEndProduct
                    txtBasePercentageFoundInEndProduct.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialTemperature
                    txtBaseTemperature.ForeColor = Constants.INVALID_FORECOLOR

            End Select
        End While

    End Sub

    ''' <summary>
    ''' Same two-pass colouring as RefreshValidationBase, applied to the proposed copy's controls
    ''' and validation stack.
    ''' </summary>
    Public Sub RefreshValidationProposed()

        txtProposedCO2Released.ForeColor = Constants.VALID_FORECOLOR
        txtProposedCOReleased.ForeColor = Constants.VALID_FORECOLOR
        txtProposedCp.ForeColor = Constants.VALID_FORECOLOR
        txtProposedDescription.ForeColor = Constants.VALID_FORECOLOR
        txtProposedEnergyReactingMaterial.ForeColor = Constants.VALID_FORECOLOR
        txtProposedFlowrate.ForeColor = Constants.VALID_FORECOLOR
        txtProposedFusingLatentHeat.ForeColor = Constants.VALID_FORECOLOR
        txtProposedFusingTemperature.ForeColor = Constants.VALID_FORECOLOR
        txtProposedHumidity.ForeColor = Constants.VALID_FORECOLOR
        txtProposedMaterialReactingPercentage.ForeColor = Constants.VALID_FORECOLOR
        txtProposedO2Released.ForeColor = Constants.VALID_FORECOLOR
        txtProposedPercentageFoundInEndProduct.ForeColor = Constants.VALID_FORECOLOR
        txtProposedTemperature.ForeColor = Constants.VALID_FORECOLOR
        cboProposedCategory.ForeColor = Constants.VALID_FORECOLOR
        chkProposedIsFusing.ForeColor = Constants.VALID_FORECOLOR

        If mobjProposedAdditionalMaterial Is Nothing Then Return
        ' The stack is drained the same way, so each reported property ID recolours one proposed
        ' field, and IDs with no case are ignored.
        Dim objstack As Stack(Of ValidationItem) = mobjProposedAdditionalMaterial.ValidateEquipment("", Nothing)
        Dim objValidate As New ValidationItem
        While objstack.Count > 0
            objValidate = objstack.Pop()
            Select Case objValidate.PropertyID
                Case enumDirectFurnace.AdditionalMaterialCO2Released
                    txtProposedCO2Released.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialCOReleased
                    txtProposedCOReleased.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialCp
                    txtProposedCp.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialDescription
                    txtProposedDescription.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialEnergyReactingMaterial
                    txtProposedEnergyReactingMaterial.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialFlowrate
                    txtProposedFlowrate.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialFusingLatentHeat
                    txtProposedFusingLatentHeat.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialFusingTemperature
                    txtProposedFusingTemperature.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialHumidity
                    txtProposedHumidity.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialMaterialReactingPercentage
                    txtProposedMaterialReactingPercentage.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialO2Released
                    txtProposedO2Released.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialPercentageFoundInEndProduct
                    txtProposedPercentageFoundInEndProduct.ForeColor = Constants.INVALID_FORECOLOR
                Case enumDirectFurnace.AdditionalMaterialTemperature
                    txtProposedTemperature.ForeColor = Constants.INVALID_FORECOLOR
            End Select
        End While
    End Sub

#End Region

End Class

''' <summary>
''' Event payload for ObjectUpdated. It holds the entry's index and the material object. The
''' proposed flag is handed to BaseProposedEventArgs, which tells listeners which copy changed.
''' </summary>
<System.CLSCompliant(True)> _
Public Class AdditionalMaterialUpdateEventArgs
    Inherits BaseFramework.BaseProposedEventArgs


#Region "Local Variables"
    ''' <summary>
    ''' The shown constructor always overwrites this default and the null value below. The fields
    ''' are Protected, while the public properties only read them.
    ''' </summary>
    Protected mintIndex As Integer = -1
    Protected mobjValue As IDirectFurnaceAdditionalMaterialInformation = Nothing
#End Region


#Region "Properties"
    Public ReadOnly Property Value() As IDirectFurnaceAdditionalMaterialInformation
        Get
            Return mobjValue
        End Get
    End Property
    Public ReadOnly Property Index() As Integer
        Get
            Return mintIndex
        End Get
    End Property
#End Region


#Region "Constructors"
    ''' <summary>
    ''' Handlers in this control pass False with the base material and True with the proposed
    ''' material. Index is the control's own mintIndex, so listeners can tell which entry sent the
    ''' update.
    ''' </summary>
    Public Sub New(ByVal Index As Integer, ByVal Value As IDirectFurnaceAdditionalMaterialInformation, ByVal IsProposed As Boolean)
        MyBase.New(IsProposed)
        mintIndex = Index
        mobjValue = Value
    End Sub
#End Region

End Class
End Namespace
