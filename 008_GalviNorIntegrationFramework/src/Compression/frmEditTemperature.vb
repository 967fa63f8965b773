' Dialog for editing the inlet and outlet cooling temperatures of one compressor stage, in either
' the base or the proposed model, and for showing the resulting cooling water/air flow rate. The
' constructor saves the stage's starting temperatures. Display then fills the text boxes, and
' RefreshForm validates the stage, enables OK from the stage's validity, recalculates the
' compressor in the matching model and shows the flow rate. Each Validating event or Enter key
' writes both text boxes back into the stage, recalculates, hands a copy to the
' CompressionController and refreshes. Cancel writes the saved values back and hands them to the
' controller again.
Imports Constants = GalviNor.Util.Constants
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.LanguageResources

Namespace Compression
Public Class frmEditTemperature
  Inherits View.AForm
  Implements ICompressionForm, View.IMultiLangualForm

  ''' <summary>
  ''' Raised after every validation with the stage's validation items; UpdateInvalidTextbox hands
  ''' the stack on in its original order.
  ''' </summary>
  Public Event Compressor_Validated(ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem))

#Region "ResourcesConstants"
  ''' <summary>
  ''' Resource ids for the short base/proposed suffix, used both as an argument to validation and
  ''' when matching validation item names.
  ''' </summary>
  Private Const STR_BASE_SMALL As Integer = 3101
  Private Const STR_PROPOSED_SMALL As Integer = 3102
  '    <string name="EDIT_TEMPERATURE">Edit temperature</string>
  Private Const STR_EDIT_TEMP As Integer = 3600
  '    <string name="TIN_COOLING_WATER_AIR">Tin cooling water/air</string>
  Private Const STR_TIN_COOLING_WATER_AIR As Integer = 3601
  '    <string name="TOUT_COOLING_WATER_AIR_FLOW_RATE">Tout cooling water/air flow rate</string>
  Private Const STR_TOUT_COOLING_WATER_AIR_FLOW_RATE As Integer = 3602
  '    <string name="COOLING_WATER_AIR_FLOW_RATE">Cooling water/air flow rate</string> 
  Private Const STR_COOLING_WATER_AIR_FLOW_RATE As Integer = 3603
  '    <string name="OK">OK</string>
  Private Const STR_OK As Integer = 3604
  '    <string name="CANCEL">Cancel</string>
  Private Const STR_CANCEL As Integer = 3605
#End Region

#Region "Members"
  Private mobjCompressor As Compressor
  ''' <summary>
  ''' Starting Tin, and starting Tout in Celsius, kept so Cancel can write them back after edits
  ''' have already been stored in the stage.
  ''' </summary>
  Private mdecTinBuffer As Decimal
  Private mdecToutBuffer As Decimal
  ''' <summary>
  ''' Key into CompressorStage for the one stage this dialog edits.
  ''' </summary>
  Private mintStageIndex As Integer
  ''' <summary>
  ''' Chooses ModelProposed over ModelBase for calculation, validation and the controller update.
  ''' </summary>
  Private mboolIsProposed As Boolean
  Private mobjControl As CompressionController

#End Region

#Region "Constructors"

  Public Sub New(ByRef Compressor As Compressor, ByVal StageIndex As Integer, ByVal Controller As CompressionController, ByVal IsProposed As Boolean)
    Call InitializeComponent()
    Call AddEventHandlers()
    ' All four fields are set before the buffers are read and Display runs, because Display and
    ' RefreshForm read every one of them.
    Me.mobjCompressor = Compressor
    Me.mintStageIndex = StageIndex
    Me.mboolIsProposed = IsProposed
    Me.mobjControl = Controller

    If Me.mobjCompressor Is Nothing Then Me.Close()
    If Not Me.mobjCompressor.CompressorStage.ContainsKey(StageIndex) Then Me.Close()

    Me.mdecTinBuffer = Me.mobjCompressor.CompressorStage(StageIndex).TinCoolingStage
    ' Tout is held as a Units.Temperature, so it is buffered in Celsius, the unit FrmValidating
    ' and Cancel use to rebuild it.
    Me.mdecToutBuffer = Me.mobjCompressor.CompressorStage(StageIndex).ToutCoolingStage.Value(Units.Temperature.Unit.Celsius)

    Call Me.Display()
  End Sub

#End Region

#Region "Methods"

  Protected Overrides Sub AddEventHandlers()
    MyBase.AddEventHandlers()

    ' Both text boxes share each handler, so leaving either one writes both values back to the
    ' stage.
    AddHandler tbTin.Validating, AddressOf Me.FrmValidating
    AddHandler tbTout.Validating, AddressOf Me.FrmValidating

    AddHandler tbTin.TextChanged, AddressOf Textbox_TextChanged
    AddHandler tbTout.TextChanged, AddressOf Textbox_TextChanged

    AddHandler tbTin.KeyPress, AddressOf Me.EnterKey_Pressed
    AddHandler tbTout.KeyPress, AddressOf Me.EnterKey_Pressed
  End Sub

  Protected Overrides Sub RemoveEventHandlers()

    RemoveHandler tbTin.Validating, AddressOf Me.FrmValidating
    RemoveHandler tbTout.Validating, AddressOf Me.FrmValidating

    RemoveHandler tbTin.TextChanged, AddressOf Textbox_TextChanged
    RemoveHandler tbTout.TextChanged, AddressOf Textbox_TextChanged

    RemoveHandler tbTin.KeyPress, AddressOf Me.EnterKey_Pressed
    RemoveHandler tbTout.KeyPress, AddressOf Me.EnterKey_Pressed
  End Sub

#Region "Display"

  Private Sub Display()
    If Me.mobjCompressor Is Nothing Then Exit Sub

    ' Tin is a plain Decimal shown with one decimal place, while Tout is a unit-aware temperature
    ' formatted through UnitUtil.
    Me.tbTin.Text = FormatNumber(Me.mobjCompressor.CompressorStage(Me.mintStageIndex).TinCoolingStage, 1)
    Me.tbTout.Text = Units.UnitUtil.FormatNumber(Me.mobjCompressor.CompressorStage(Me.mintStageIndex).ToutCoolingStage, 1)

    Call Me.RefreshForm()
  End Sub

  Public Overrides Sub RefreshForm()
    ' Validation runs first so text colours and the OK state match the current stage before the
    ' results are recalculated.
    Call Me.ValidateCompressor()
    Call Me.UpdateControlStatus()

    If Me.mobjCompressor Is Nothing Then
      Me.tbFlowrate.Text = FormatNumber(-1D, 1)
    Else
      If Not Me.mboolIsProposed Then
        ' The room of the owning model recalculates the compressor, found by its name; the flow
        ' rate shown is then read for this stage from those results.
        Me.mobjCompressor.CompressorResults = CType(Me.mobjControl.ModelBase.Room.CalculateEquipment(Me.mobjCompressor.Name, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR), CompressorResults)
      Else
        Me.mobjCompressor.CompressorResults = CType(Me.mobjControl.ModelProposed.Room.CalculateEquipment(Me.mobjCompressor.Name, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR), CompressorResults)
      End If

      Me.tbFlowrate.Text = Units.UnitUtil.FormatNumber(Me.mobjCompressor.CompressorResults.CompressorStage(Me.mintStageIndex).CoolingWaterAirFlowRate, 2)


      Me.UpdateFormLabels()
    End If
  End Sub

  Private Sub UpdateControlStatus()
    If Me.mobjCompressor Is Nothing Then Exit Sub

    ' The OK button follows the stage's IsValid flag, so the dialog can only be confirmed while
    ' the stage passes that check.
    If Not Me.mobjCompressor.CompressorStage(Me.mintStageIndex).IsValid Then
      Me.OK_Button.Enabled = False
    Else
      Me.OK_Button.Enabled = True
    End If
  End Sub

#End Region

#Region "Validation"

  Private Sub ValidateCompressor()
    Dim isProposed As String
    Dim currentModel As CompressionModel

    If Not Me.mboolIsProposed Then
      isProposed = GetString(STR_BASE_SMALL)
      currentModel = Me.mobjControl.ModelBase
    Else
      isProposed = GetString(STR_PROPOSED_SMALL)
      currentModel = Me.mobjControl.ModelProposed
    End If
    ' The room is cast to CompressionRoom to reach ValidateCompressorStage, which also receives
    ' the suffix.
    Dim room = CType(currentModel.Room, CompressionRoom)
    Dim ErrorStack As Stack(Of BaseFramework.ValidationItem) = room.ValidateCompressorStage(Me.mobjCompressor.CompressorStage(Me.mintStageIndex), isProposed)

    Me.UpdateInvalidTextbox(ErrorStack)
    RaiseEvent Compressor_Validated(ErrorStack)
  End Sub

  ''' <summary>
  ''' Every item is popped and pushed onto a buffer, then popped back. With A on top of B, the
  ''' buffer holds B on top of A, and pushing back gives B then A, so A is on top again and the
  ''' caller's stack keeps its order.
  ''' </summary>
  Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem))
    Dim STACK_BUFFER As New Stack(Of ValidationItem)
    Dim temp As New BaseFramework.ValidationItem
    Dim isProposed As String = ""

    If Not Me.mboolIsProposed Then
      isProposed = GetString(STR_BASE_SMALL)
    Else
      isProposed = GetString(STR_PROPOSED_SMALL)
    End If

    ' Both fields are reset to the valid colour first, so a field corrected since the last check
    ' loses its error colour.
    Me.tbTin.ForeColor = Constants.VALID_FORECOLOR
    Me.tbTout.ForeColor = Constants.VALID_FORECOLOR

    While ErrorStack.Count > 0
      temp = ErrorStack.Pop
      STACK_BUFFER.Push(temp)
      ' Only items named as this stage's name followed by the suffix in parentheses apply here;
      ' PropertyID 1 marks Tin, 2 marks Tout, and any other id is ignored.
      If temp.Name = Me.mobjCompressor.CompressorStage(Me.mintStageIndex).Name & " (" & isProposed & ")" Then
        Select Case temp.PropertyID
          Case 1
            Me.tbTin.ForeColor = Constants.INVALID_FORECOLOR
          Case 2
            Me.tbTout.ForeColor = Constants.INVALID_FORECOLOR
        End Select
      End If
    End While

    While STACK_BUFFER.Count > 0
      ErrorStack.Push(STACK_BUFFER.Pop)
    End While
  End Sub

  Private Sub UpdateFormLabels() Implements View.IMultiLangualForm.UpdateFormLabels
    Me.Text = GetString(STR_EDIT_TEMP)
    Me.Label1.Text = GetString(STR_TIN_COOLING_WATER_AIR)
    Me.Label2.Text = GetString(STR_TOUT_COOLING_WATER_AIR_FLOW_RATE)
    Me.Label3.Text = GetString(STR_COOLING_WATER_AIR_FLOW_RATE)
    Me.OK_Button.Text = GetString(STR_OK)
    Me.Cancel_Button.Text = GetString(STR_CANCEL)
  End Sub

#End Region

#Region "Validating"

  ''' <summary>
  ''' Enter commits the value just as leaving the field does, then moves focus forward among tab
  ''' stops, including nested controls and wrapping around; other keys are dropped unless
  ''' IsValidDigit accepts them.
  ''' </summary>
  Private Sub EnterKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    If e.KeyChar = ChrW(Keys.Enter) Then
      ' Marking Enter handled keeps the character out of the text box.
      e.Handled = True
      Me.FrmValidating(sender, e)

      If TypeOf sender Is Control Then
        Dim temp As Control = CType(sender, Control)
        Me.SelectNextControl(temp, True, True, True, True)
      End If

    ElseIf Not IsValidDigit(e.KeyChar) Then
      e.Handled = True
    End If

  End Sub

  Private Sub FrmValidating(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The property is passed ByRef, so a successful parse is stored in the stage; text that fails
    ' to parse stores -1 rather than keeping the previous value.
    If Not Decimal.TryParse(tbTin.Text, Me.mobjCompressor.CompressorStage(mintStageIndex).TinCoolingStage) Then Me.mobjCompressor.CompressorStage(mintStageIndex).TinCoolingStage = -1

    Dim temp As Decimal = -1
    If Not Decimal.TryParse(tbTout.Text, temp) Then temp = -1
    Me.mobjCompressor.CompressorStage(Me.mintStageIndex).ToutCoolingStage = New Units.Temperature(temp, Units.Temperature.Unit.Celsius)

    If Not Me.mboolIsProposed Then
      Me.mobjCompressor.CompressorResults = CType(Me.mobjControl.ModelBase.Room.CalculateEquipment(Me.mobjCompressor.Name, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR), CompressorResults)
    Else
      Me.mobjCompressor.CompressorResults = CType(Me.mobjControl.ModelProposed.Room.CalculateEquipment(Me.mobjCompressor.Name, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR), CompressorResults)
    End If

    ' A new Compressor built from the edited one goes to the controller, and the flag picks the
    ' base or proposed model.
    Me.mobjControl.UpdateEquipment(New Compressor(Me.mobjCompressor, True), Me.mboolIsProposed, True)

    Call Me.RefreshForm()
  End Sub

  Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    ' Edits were already applied on each validation, so OK only closes the dialog with an OK
    ' result.
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

#End Region

  Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    ' The saved temperatures are written back, sent to the controller and revalidated, so
    ' Compressor_Validated listeners see the errors for the restored values.
    Me.mobjCompressor.CompressorStage(Me.mintStageIndex).TinCoolingStage = Me.mdecTinBuffer
    Me.mobjCompressor.CompressorStage(Me.mintStageIndex).ToutCoolingStage = New Units.Temperature(Me.mdecToutBuffer, Units.Temperature.Unit.Celsius)

    Me.mobjControl.UpdateEquipment(New Compressor(Me.mobjCompressor, True), Me.mboolIsProposed, True)
    Me.ValidateCompressor()

    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

#End Region


End Class
End Namespace
