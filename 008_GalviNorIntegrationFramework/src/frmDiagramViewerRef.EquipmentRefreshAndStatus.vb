' Keeps a compressor diagram form in step with two refrigeration models, a base case and a
' proposed case, each of which holds equipment under the form's name. The refresh methods re-read
' that equipment from a model, recalculate and validate it through the model's Room, log the
' validation messages, and then redraw values and control states. UpdateControlsStatus decides,
' for whichever case showBase selects, which panels show, where they sit and which text boxes can
' be edited, using one shared set of controls for both cases. SomethingChanged handles user edits:
' it validates the form into the in-memory equipment, sets default discharge temperatures after
' some type changes, and pushes new Compressor objects back into the models. Two flags tie these
' paths together: mboolIsDisplayingInBase mutes the handler while code writes to a text box, and
' mboolSomethingChangingInBase tells the refresh methods to keep the current wrapper during an
' edit unless isentropic efficiency is auto-calculated.
Imports GalviNor.Units
Imports GalviNor.Util.Form
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Refrigeration

Partial Public Class frmDiagramViewerRef
    Inherits System.Windows.Forms.Form

#Region "Constants"

    ''' <summary>
    ''' Resource identifiers passed to ResourcesUtil.GetString to get the case label given to
    ''' Room.ValidateEquipment; STR_BASE_SMALL labels base-case validations and STR_PROPOSED_SMALL
    ''' labels proposed-case ones.
    ''' </summary>
    Friend Const STR_BASE_SMALL As Integer = 3101
    Friend Const STR_PROPOSED_SMALL As Integer = 3102

#End Region

#Region "Variables"

#End Region

#Region "Controls"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Re-reads the base-case equipment named after this form, recalculates and validates it, then
    ''' redraws the form. The form's controls are switched on or off when equipment appears in or
    ''' disappears from the base model.
    ''' </summary>
    Public Sub RefreshBaseEquipment()
        Dim lstrName As String = Me.Name
        ' The wrapper is replaced from the model only when no edit is running
        ' (mboolSomethingChangingInBase is False) or when the current wrapper auto-calculates
        ' isentropic efficiency. During an edit started by SomethingChanged, the wrapper being
        ' edited is otherwise kept as it is.
        If (mobjBaseEquip IsNot Nothing AndAlso mobjBaseEquip.AutoCalculateIsentropicEff) Or Not mboolSomethingChangingInBase Then
            Dim lobjBaseEquip = mobjModelBase.GetEquipment(lstrName)
            If mobjBaseEquip Is Nothing And lobjBaseEquip IsNot Nothing Then
                ' Previously not an equipment, but now it is, enable the base case otherwise the value will not show and it will be 
                ' disabled.
                SetControlsEnableStatus(True)
            ElseIf mobjBaseEquip IsNot Nothing And lobjBaseEquip Is Nothing Then
                ' Previously an equipment, but now it is no longer, reset and disable the base case
                InitializeControls()
                SetControlsEnableStatus(False)
            End If

            ' mobjBaseEquip always ends up matching the model here: a new Compressor built from
            ' the model's equipment, or Nothing when the model has none under this name.
            If lobjBaseEquip IsNot Nothing Then
                mobjBaseEquip = New Compressor(lobjBaseEquip)
            Else
                mobjBaseEquip = Nothing
            End If
        End If

        ' Runs for a kept wrapper as well as a freshly loaded one, so results are recalculated on
        ' every refresh while equipment exists.
        If mobjBaseEquip IsNot Nothing Then

            ' Update and calculate the base equipment
            mobjBaseEquip.CompressorResults = mobjModelBase.Room.CalculateEquipment(lstrName, BaseEquipmentType.COMPRESSORREFRIGERATION)
            ' After the Room calculation, the wrapper is rebuilt from the model's equipment under
            ' the same name, so later steps read the model's state after calculation.
            mobjBaseEquip = New Compressor(mobjModelBase.GetEquipment(Me.Name))

            ' Validate equipment and log errors if any
            Dim lstValidations = mobjModelBase.Room.ValidateEquipment(lstrName, ResourcesUtil.GetString(STR_BASE_SMALL), Nothing)
            ' The same validation list marks the invalid text boxes on the form and is added to
            ' the controller's error log.
            UpdateInvalidTextbox(lstValidations)
            mobjRefrigerationController.AddErrorLog(lstValidations)
        Else
            ' With no base equipment, a proposed case cannot be based on it, so the checkbox is
            ' cleared; UpdateControlsStatus also disables that checkbox in this case.
            cbProposedBasedOnBaseCase.Checked = False
        End If

        ' Update variables and refresh shown values
        RefreshForm()
        ' Results are refreshed after RefreshForm, and control states are set last so that they
        ' read the mobjBaseEquip chosen above.
        RefreshResults()
        Me.UpdateControlsStatus()
    End Sub

    ''' <summary>
    ''' Same flow as RefreshBaseEquipment but for mobjProposedEquip and mobjModelProposed. When no
    ''' proposed equipment exists it leaves cbProposedBasedOnBaseCase as it is.
    ''' </summary>
    Public Sub RefreshProposedEquipment()
        Dim lstrName As String = Me.Name
        ' The edit flag is shared: SomethingChanged sets mboolSomethingChangingInBase for proposed
        ' edits as well, so this test keeps the proposed wrapper during those edits unless it
        ' auto-calculates isentropic efficiency.
        If (mobjProposedEquip IsNot Nothing AndAlso mobjProposedEquip.AutoCalculateIsentropicEff) Or Not mboolSomethingChangingInBase Then
            Dim lobjProposedEquip = mobjModelProposed.GetEquipment(lstrName)
            If mobjProposedEquip Is Nothing And lobjProposedEquip IsNot Nothing Then
                ' Previously not an equipment, but now it is, enable the proposed case otherwise the value will not show and it will be 
                ' disabled.
                SetControlsEnableStatus(True)
            ElseIf mobjProposedEquip IsNot Nothing And lobjProposedEquip Is Nothing Then
                ' Previously an equipment, but now it is no longer, reset and disable the proposed case
                InitializeControls()
                SetControlsEnableStatus(False)
            End If

            If lobjProposedEquip IsNot Nothing Then
                mobjProposedEquip = New Compressor(lobjProposedEquip)
            Else
                mobjProposedEquip = Nothing
            End If
        End If

        If mobjProposedEquip IsNot Nothing Then
            ' Update and calculate the proposed equipment
            mobjProposedEquip.CompressorResults = mobjModelProposed.Room.CalculateEquipment(lstrName, BaseEquipmentType.COMPRESSORREFRIGERATION)
            ' As in the base refresh, the wrapper is rebuilt from the proposed model after its
            ' Room calculation, before validation.
            mobjProposedEquip = New Compressor(mobjModelProposed.GetEquipment(Me.Name))

            ' Validate equipment and log errors if any
            Dim lstValidations = mobjModelProposed.Room.ValidateEquipment(lstrName, ResourcesUtil.GetString(STR_PROPOSED_SMALL), Nothing)
            UpdateInvalidTextbox(lstValidations)
            mobjRefrigerationController.AddErrorLog(lstValidations)
        End If

        ' Update variables and refresh shown values
        RefreshForm()
        RefreshResults()
        Me.UpdateControlsStatus()
    End Sub

    ''' <summary>
    ''' Delegates to the form object held in mobjFormCompressor; both refresh methods call it after
    ''' RefreshForm.
    ''' </summary>
    Public Sub RefreshResults()
        mobjFormCompressor.RefreshResults()
    End Sub

    ''' <summary>
    ''' Sets visibility, layout and editability for the case selected by showBase. Both cases use
    ''' the same controls, even those whose names begin with Base, so only one of the two main
    ''' blocks runs on each call. A block is skipped when its case has no equipment.
    ''' </summary>
    Public Sub UpdateControlsStatus()
        ' Both conditions are evaluated with And; this block runs only when the base view is shown
        ' and base equipment exists.
        If showBase And mobjBaseEquip IsNot Nothing Then

            'Changes to the Base system are enable for the base system edit like the average load
            tbBaseAverageLoad.Enabled = True
            tbBaseAverageLoad.ReadOnly = False
            ' In the base view the average load stays editable, and the "proposed based on base
            ' case" panel cannot be used.
            PanelProposedBasedOnBaseCase.Enabled = False

            'Controls are visible based on the Dctionary variable the enum format is the next one to know what variables are visible
            '  ID 	FieldName
            ' 1	CalculationMethod
            ' 2	CompressorType
            ' 3	OilCoolingType
            ' 4	IsModulating
            ' 5	OilReturnTemperature
            ' 6	CoolingCapacity
            ' 7	SuctionTemperature
            ' 8	CondensorTemperature
            ' 9	IsentropicEfficiency
            ' 10	RefrigerationLoadReduction
            ' 11	AverageLoad
            ' 12	AverageLoadFactor
            ' 13	Speed
            ' 14	IsReheatActivated
            ' 15	SubcoolingTemperature
            ' 16	Motorefficiency
            ' 17	CompressorPower
            ' 18	MotorSize
            ' 19	SpecificConsumption
            ' 20	CompressorCapacity

            PanelOilCoolingType.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.OilCoolingType)
            ' Panel visibility comes from the equipment's own field rules, and the row layout
            ' below depends on these values.
            PanelOilReturnTemp.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.OilReturnTemperature)
            PanelMotorSize.Visible = mobjBaseEquip.IsFieldVisible(enumCompressor.MotorSize)

            If showBase = True Then
                ' This block only runs when showBase is True, so in the base view the
                ' refrigeration load reduction panel ends up hidden.
                PanelRefrigerationLoadReduction.Visible = False
            Else
                'If bool Proposed is checked is to make it visible 
                If cbProposedBasedOnBaseCase.Checked = True Then
                    PanelRefrigerationLoadReduction.Visible = True
                Else
                    PanelRefrigerationLoadReduction.Visible = False
                End If
            End If


            'Controls dimensions change
            If PanelOilReturnTemp.Visible = True Then
                ' The discharge panel grows by one 23-pixel row when the oil return temperature
                ' row shows: 160 without it, 183 with it.
                UcCollapsiblePanelDischarge.Height = 183
            Else
                UcCollapsiblePanelDischarge.Height = 160
            End If
            If PanelOilCoolingType.Visible = True Then
                ' Rows in the general description panel are 23 pixels apart, starting at 91. Each
                ' visible optional row (oil cooling type, motor size) pushes the rows below it
                ' down by 23. For example, with oil cooling shown the calculation method sits at
                ' 91 + 23 = 114 and motor size at 137.
                PanelCalculationMethod.Location = New Point(PanelCalculationMethod.Location.X, 114)
                PanelMotorSize.Location = New Point(PanelMotorSize.Location.X, 137)

                If PanelMotorSize.Visible = True Then
                    PanelMotorEfficiency.Location = New Point(PanelMotorEfficiency.Location.X, 160)
                    PanelCompressorCapacity.Location = New Point(PanelCompressorCapacity.Location.X, 183)
                    PanelRefrigerationLoadReduction.Location = New Point(PanelRefrigerationLoadReduction.Location.X, 206)
                    If PanelRefrigerationLoadReduction.Visible = True Then
                        ' All three optional rows visible gives the tallest panel: 160 + 3 × 23 =
                        ' 229. Each hidden optional row takes 23 off, down to 160 when none show.
                        UcCollapsiblePanelGeneralDescription.Height = 229
                    Else
                        UcCollapsiblePanelGeneralDescription.Height = 206
                    End If
                Else
                    PanelMotorEfficiency.Location = New Point(PanelMotorEfficiency.Location.X, 137)
                    PanelCompressorCapacity.Location = New Point(PanelCompressorCapacity.Location.X, 160)
                    PanelRefrigerationLoadReduction.Location = New Point(PanelRefrigerationLoadReduction.Location.X, 183)
                    If PanelRefrigerationLoadReduction.Visible = True Then
                        UcCollapsiblePanelGeneralDescription.Height = 206
                    Else
                        UcCollapsiblePanelGeneralDescription.Height = 183
                    End If
                End If

            Else
                PanelCalculationMethod.Location = New Point(PanelCalculationMethod.Location.X, 91)
                PanelMotorSize.Location = New Point(PanelMotorSize.Location.X, 114)

                If PanelMotorSize.Visible = True Then
                    PanelMotorEfficiency.Location = New Point(PanelMotorEfficiency.Location.X, 137)
                    PanelCompressorCapacity.Location = New Point(PanelCompressorCapacity.Location.X, 160)
                    PanelRefrigerationLoadReduction.Location = New Point(PanelRefrigerationLoadReduction.Location.X, 183)
                    If PanelRefrigerationLoadReduction.Visible = True Then
                        UcCollapsiblePanelGeneralDescription.Height = 206
                    Else
                        UcCollapsiblePanelGeneralDescription.Height = 183
                    End If
                Else
                    PanelMotorEfficiency.Location = New Point(PanelMotorEfficiency.Location.X, 114)
                    PanelCompressorCapacity.Location = New Point(PanelCompressorCapacity.Location.X, 137)
                    PanelRefrigerationLoadReduction.Location = New Point(PanelRefrigerationLoadReduction.Location.X, 160)
                    If PanelRefrigerationLoadReduction.Visible = True Then
                        UcCollapsiblePanelGeneralDescription.Height = 183
                    Else
                        UcCollapsiblePanelGeneralDescription.Height = 160
                    End If
                End If

            End If


            ' Reciprocating compressors get a read-only discharge temperature, and both screw
            ' types get an editable one. Any other parsed type leaves ReadOnly as it was.
            If Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.Reciprocating Then
                ' we can allow for three types : Single, Double, Tandem
                tbBaseDischargeTemperature.ReadOnly = True
            ElseIf Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.SingleScrew Or _
                   Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.TwinScrew Then
                ' we can allow for three types : Single, Double, Tandem
                tbBaseDischargeTemperature.ReadOnly = False
            End If
            ' if mode is by efficiency or by Compressormotorsize....
            Select Case Parser.ParseCompressorEfficiencyCalculation(cboBaseCalculationMethod.Text)
                ' This sets which of the efficiency inputs can be edited for the calculation
                ' method chosen in the combobox text. The isentropic efficiency box's ReadOnly set
                ' here is always overwritten by the block that follows.
                Case Parser.CompressorEfficiencyCalculation.IsentropicEfficiency
                    tbBaseIsentropicEfficiency.ReadOnly = False
                    tbBaseSpecificConsumption.ReadOnly = True
                    tbBaseCompressorCapacity.ReadOnly = False
                Case Parser.CompressorEfficiencyCalculation.SpecificConsumption
                    tbBaseIsentropicEfficiency.ReadOnly = True
                    tbBaseSpecificConsumption.ReadOnly = False
                    tbBaseCompressorCapacity.ReadOnly = False
                Case Parser.CompressorEfficiencyCalculation.BasedOnMotorSize
                    tbBaseCompressorCapacity.ReadOnly = True
                    tbBaseIsentropicEfficiency.ReadOnly = False
                    tbBaseSpecificConsumption.ReadOnly = True
            End Select
            ' Uses the method stored on the equipment, not the combobox text. With specific
            ' consumption, auto-calculation is unavailable and efficiency is read-only. Otherwise
            ' the auto button is enabled and efficiency is read-only only while auto-calculation
            ' is on.
            If mobjBaseEquip.CalculationMethod = GalviNor.Integration.Framework.BaseFramework.Parser.CompressorEfficiencyCalculation.SpecificConsumption Then
                Me.cmdBaseCalculAuto.Enabled = False
                Me.tbBaseIsentropicEfficiency.ReadOnly = True
            Else
                Me.cmdBaseCalculAuto.Enabled = True
                If mobjBaseEquip.AutoCalculateIsentropicEff Then
                    ' If the efficiency is calculated with suction then we prevent changing the displayed value!
                    Me.tbBaseIsentropicEfficiency.ReadOnly = True
                Else
                    Me.tbBaseIsentropicEfficiency.ReadOnly = False
                End If
            End If
            'Changes to the Base system are enable for the proposed system edit like the propsed efficiency and power, based on the
            'selected method on the base system case
        End If
        ' The proposed view runs only with proposed equipment present. It uses the same panels and
        ' tbBase controls as the base view, and it also enables the "proposed based on base case"
        ' panel.
        If Not showBase And mobjProposedEquip IsNot Nothing Then
            PanelProposedBasedOnBaseCase.Enabled = True

            'Controls are visible based on the Dictionary variable the enum format is the next one to know what variables are visible
            '  ID 	FieldName
            ' 1	CalculationMethod
            ' 2	CompressorType
            ' 3	OilCoolingType
            ' 4	IsModulating
            ' 5	OilReturnTemperature
            ' 6	CoolingCapacity
            ' 7	SuctionTemperature
            ' 8	CondensorTemperature
            ' 9	IsentropicEfficiency
            ' 10	RefrigerationLoadReduction
            ' 11	AverageLoad
            ' 12	AverageLoadFactor
            ' 13	Speed
            ' 14	IsReheatActivated
            ' 15	SubcoolingTemperature
            ' 16	Motorefficiency
            ' 17	CompressorPower
            ' 18	MotorSize
            ' 19	SpecificConsumption
            ' 20	CompressorCapacity

            PanelOilCoolingType.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.OilCoolingType)
            PanelOilReturnTemp.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.OilReturnTemperature)
            PanelMotorSize.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.MotorSize)
            ' Unlike the base view, here the load reduction panel's visibility comes from the
            ' proposed equipment's field rules.
            PanelRefrigerationLoadReduction.Visible = mobjProposedEquip.IsFieldVisible(enumCompressor.RefrigerationLoadReduction)

            'Controls dimensions change

            If PanelOilReturnTemp.Visible = True Then
                UcCollapsiblePanelDischarge.Height = 183
            Else
                UcCollapsiblePanelDischarge.Height = 160
            End If
            If PanelOilCoolingType.Visible = True Then
                PanelCalculationMethod.Location = New Point(PanelCalculationMethod.Location.X, 114)
                PanelMotorSize.Location = New Point(PanelMotorSize.Location.X, 137)

                If PanelMotorSize.Visible = True Then
                    PanelMotorEfficiency.Location = New Point(PanelMotorEfficiency.Location.X, 160)
                    PanelCompressorCapacity.Location = New Point(PanelCompressorCapacity.Location.X, 183)
                    PanelRefrigerationLoadReduction.Location = New Point(PanelRefrigerationLoadReduction.Location.X, 206)
                    If PanelRefrigerationLoadReduction.Visible = True Then
                        UcCollapsiblePanelGeneralDescription.Height = 229
                    Else
                        UcCollapsiblePanelGeneralDescription.Height = 206
                    End If
                Else
                    PanelMotorEfficiency.Location = New Point(PanelMotorEfficiency.Location.X, 137)
                    PanelCompressorCapacity.Location = New Point(PanelCompressorCapacity.Location.X, 160)
                    PanelRefrigerationLoadReduction.Location = New Point(PanelRefrigerationLoadReduction.Location.X, 183)
                    If PanelRefrigerationLoadReduction.Visible = True Then
                        UcCollapsiblePanelGeneralDescription.Height = 206
                    Else
                        UcCollapsiblePanelGeneralDescription.Height = 183
                    End If
                End If

            Else
                PanelCalculationMethod.Location = New Point(PanelCalculationMethod.Location.X, 91)
                PanelMotorSize.Location = New Point(PanelMotorSize.Location.X, 114)

                If PanelMotorSize.Visible = True Then
                    PanelMotorEfficiency.Location = New Point(PanelMotorEfficiency.Location.X, 137)
                    PanelCompressorCapacity.Location = New Point(PanelCompressorCapacity.Location.X, 160)
                    PanelRefrigerationLoadReduction.Location = New Point(PanelRefrigerationLoadReduction.Location.X, 183)
                    If PanelRefrigerationLoadReduction.Visible = True Then
                        UcCollapsiblePanelGeneralDescription.Height = 206
                    Else
                        UcCollapsiblePanelGeneralDescription.Height = 183
                    End If
                Else
                    PanelMotorEfficiency.Location = New Point(PanelMotorEfficiency.Location.X, 114)
                    PanelCompressorCapacity.Location = New Point(PanelCompressorCapacity.Location.X, 137)
                    PanelRefrigerationLoadReduction.Location = New Point(PanelRefrigerationLoadReduction.Location.X, 160)
                    If PanelRefrigerationLoadReduction.Visible = True Then
                        UcCollapsiblePanelGeneralDescription.Height = 183
                    Else
                        UcCollapsiblePanelGeneralDescription.Height = 160
                    End If
                End If

            End If


            ' The editability rules match the base block, and they read the same shared
            ' comboboxes, which at this point show the proposed case.
            If Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.Reciprocating Then
                ' we can allow for three types : Single, Double, Tandem
                tbBaseDischargeTemperature.ReadOnly = True
            ElseIf Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.SingleScrew Or _
                   Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.TwinScrew Then
                ' we can allow for three types : Single, Double, Tandem
                tbBaseDischargeTemperature.ReadOnly = False
            End If
            ' if mode is by efficiency or by Compressormotorsize....
            Select Case Parser.ParseCompressorEfficiencyCalculation(cboBaseCalculationMethod.Text)
                Case Parser.CompressorEfficiencyCalculation.IsentropicEfficiency
                    tbBaseIsentropicEfficiency.ReadOnly = False
                    tbBaseSpecificConsumption.ReadOnly = True
                    tbBaseCompressorCapacity.ReadOnly = False
                Case Parser.CompressorEfficiencyCalculation.SpecificConsumption
                    tbBaseIsentropicEfficiency.ReadOnly = True
                    tbBaseSpecificConsumption.ReadOnly = False
                    tbBaseCompressorCapacity.ReadOnly = False
                Case Parser.CompressorEfficiencyCalculation.BasedOnMotorSize
                    tbBaseCompressorCapacity.ReadOnly = True
                    tbBaseIsentropicEfficiency.ReadOnly = False
                    tbBaseSpecificConsumption.ReadOnly = True
            End Select
            ' The auto button and efficiency box follow the proposed equipment's stored method and
            ' auto-calculation setting, the same way as in the base view.
            If mobjProposedEquip.CalculationMethod = GalviNor.Integration.Framework.BaseFramework.Parser.CompressorEfficiencyCalculation.SpecificConsumption Then
                Me.cmdBaseCalculAuto.Enabled = False
                Me.tbBaseIsentropicEfficiency.ReadOnly = True
            Else
                Me.cmdBaseCalculAuto.Enabled = True
                If mobjProposedEquip.AutoCalculateIsentropicEff Then
                    ' If the efficiency is calculated with suction then we prevent changing the displayed value!
                    Me.tbBaseIsentropicEfficiency.ReadOnly = True
                Else
                    Me.tbBaseIsentropicEfficiency.ReadOnly = False
                End If
            End If
            'depending on the proposed bool the average load could be enable to be changed or only changed by the Base
            If mobjProposedEquip.IsCalculBasedOnBaseCase Then
                ' When the proposed case is calculated from the base case, its average load cannot
                ' be typed in the proposed view.
                tbBaseAverageLoad.ReadOnly = True
            Else
                tbBaseAverageLoad.ReadOnly = False
            End If
            'To enable the proposed based in base case tag, depends on the existence of the BaseEquipment object
            'This enable the possibility to use the function
            If mobjBaseEquip Is Nothing Then
                ' The checkbox can be used only when base equipment exists to base the proposed
                ' case on; RefreshBaseEquipment also clears it in that case.
                cbProposedBasedOnBaseCase.Enabled = False
            Else
                cbProposedBasedOnBaseCase.Enabled = True
            End If
        End If
        If mobjBaseEquip IsNot Nothing And mobjProposedEquip IsNot Nothing Then
        End If
        ' The theme colours are applied to the whole form after every Enabled, ReadOnly, Visible
        ' and layout change above has been made.
        ColorTheme.RefreshControlBackColor(Me, mobjRefrigerationController.MainController.ColorTheme)
    End Sub
    ''' <summary>
    ''' Shared change handler for the form's input controls. It validates the edited values into the
    ''' wrapper of the case being shown, sets default discharge temperatures after some combobox
    ''' changes, and sends the result to the models through the refrigeration controller.
    ''' </summary>
    Public Sub SomethingChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Senders that are not controls are ignored.
        If TypeOf (sender) Is Control Then

            ' Only one of the two blocks can run, because one needs showBase and the other Not
            ' showBase; each also needs equipment for its case.
            If showBase And mobjBaseEquip IsNot Nothing Then
                ' Code sets mboolIsDisplayingInBase around its own text box writes, so a change
                ' event raised by those writes returns here without doing anything.
                If Not mboolIsDisplayingInBase Then
                    mboolSomethingChangingInBase = True
                    ' save old value...
                    Dim oldCompType As Parser.CompressorType = mobjBaseEquip.CompressorType
                    ' The old compressor type is saved before these validation calls, so the test
                    ' below compares against the type held before this edit.
                    ValidateCombobox(sender, False)
                    ValidateEquipment(False)
                    ' must update combobox Calcumethod
                    ' must update the discharget
                    If sender.Equals(Me.cboBaseCompressorType) And _
                       oldCompType = GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType.Reciprocating And _
                       (Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.SingleScrew Or _
                        Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.TwinScrew) Then
                        ' When the type changes from reciprocating to either screw type, discharge
                        ' temperature is reset to 80 °C. A change to any other type keeps the
                        ' current value.
                        mobjBaseEquip.DischargeTemperature = New GalviNor.Units.Temperature(80, _
                                        GalviNor.Units.Temperature.Unit.Celsius)
                        ' The flag is raised around the text box write so the change event it
                        ' fires does not run this handler again; it is lowered right after.
                        mboolIsDisplayingInBase = True
                        Me.tbBaseDischargeTemperature.Text = UnitUtil.FormatNumber(mobjBaseEquip.DischargeTemperature, Compressor.GetDecimalPrecision(GalviNor.Integration.Framework.Refrigeration.enumCompressor.CompressorDischargeTemperature), Nothing)
                        mboolIsDisplayingInBase = False
                    ElseIf sender.Equals(Me.cboBaseOilCoolingType) And Parser.ParseOilcoolingType(cboBaseOilCoolingType.Text) = Parser.OilcoolingType.LiquidInjection Then
                        mobjBaseEquip.DischargeTemperature = New GalviNor.Units.Temperature(50, GalviNor.Units.Temperature.Unit.Celsius)
                        mboolIsDisplayingInBase = True
                        Me.tbBaseDischargeTemperature.Text = UnitUtil.FormatNumber(mobjBaseEquip.DischargeTemperature, Compressor.GetDecimalPrecision(GalviNor.Integration.Framework.Refrigeration.enumCompressor.CompressorDischargeTemperature), Nothing)
                        mboolIsDisplayingInBase = False
                    ElseIf sender.Equals(Me.cboBaseOilCoolingType) And Parser.ParseOilcoolingType(cboBaseOilCoolingType.Text) <> Parser.OilcoolingType.LiquidInjection Then
                        mobjBaseEquip.DischargeTemperature = New GalviNor.Units.Temperature(80, GalviNor.Units.Temperature.Unit.Celsius)
                        mboolIsDisplayingInBase = True
                        Me.tbBaseDischargeTemperature.Text = UnitUtil.FormatNumber(mobjBaseEquip.DischargeTemperature, Compressor.GetDecimalPrecision(GalviNor.Integration.Framework.Refrigeration.enumCompressor.CompressorDischargeTemperature), Nothing)
                        mboolIsDisplayingInBase = False
                    End If
                    ' update the base changes
                    ' in case that the proposed is bases on the base case is enter the changes based on the bool
                    ' then update the base modeller with the proposed changes
                    mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
                    ' The base model has just been updated with a new Compressor built from the
                    ' base wrapper. A proposed case calculated from the base case is then also
                    ' sent to the proposed model, with False as the last argument instead of True.
                    If mobjProposedEquip IsNot Nothing Then
                        If mobjProposedEquip.IsCalculBasedOnBaseCase Then
                            mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, False)
                        End If
                    End If
                    ' The flag is cleared only after both model updates, so refreshes during those
                    ' updates keep the wrappers being edited.
                    mboolSomethingChangingInBase = False
                End If
            End If


            ' Proposed edits follow the same steps as base edits, but they write to
            ' mobjProposedEquip and mobjModelProposed.
            If Not showBase And mobjProposedEquip IsNot Nothing Then
                ' we are coming from a change in proposed comtrols (propertychanged())
                If Not mboolIsDisplayingInBase Then
                    mboolSomethingChangingInBase = True
                    Dim oldCompType As Parser.CompressorType = mobjProposedEquip.CompressorType
                    ' The checkbox state is copied into the equipment before validation, so
                    ' validation and the model update see the current "based on base case" choice.
                    mobjProposedEquip.IsCalculBasedOnBaseCase = cbProposedBasedOnBaseCase.Checked
                    ' Passing True here makes the validation work on the proposed case, while the
                    ' base block passes False.
                    ValidateCombobox(sender, True)
                    ValidateEquipment(True)
                    ' must update combobox Calcumethod
                    ' must update the discharget
                    If sender.Equals(Me.cboBaseCompressorType) And _
                       oldCompType = GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType.Reciprocating And _
                       (Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.SingleScrew Or _
                        Parser.ParseCompressorType(cboBaseCompressorType.Text) = Parser.CompressorType.TwinScrew) Then
                        ' The same default discharge temperatures as in the base case (80 °C after
                        ' reciprocating to screw, 50 °C for liquid injection, otherwise 80 °C),
                        ' written to the proposed wrapper.
                        mobjProposedEquip.DischargeTemperature = New GalviNor.Units.Temperature(80, _
                                        GalviNor.Units.Temperature.Unit.Celsius)
                        mboolIsDisplayingInBase = True
                        Me.tbBaseDischargeTemperature.Text = UnitUtil.FormatNumber(mobjProposedEquip.DischargeTemperature, Compressor.GetDecimalPrecision(GalviNor.Integration.Framework.Refrigeration.enumCompressor.CompressorDischargeTemperature), Nothing)
                        mboolIsDisplayingInBase = False
                    ElseIf sender.Equals(Me.cboBaseOilCoolingType) And Parser.ParseOilcoolingType(cboBaseOilCoolingType.Text) = Parser.OilcoolingType.LiquidInjection Then
                        mobjProposedEquip.DischargeTemperature = New GalviNor.Units.Temperature(50, GalviNor.Units.Temperature.Unit.Celsius)
                        mboolIsDisplayingInBase = True
                        Me.tbBaseDischargeTemperature.Text = UnitUtil.FormatNumber(mobjProposedEquip.DischargeTemperature, Compressor.GetDecimalPrecision(GalviNor.Integration.Framework.Refrigeration.enumCompressor.CompressorDischargeTemperature), Nothing)
                        mboolIsDisplayingInBase = False
                    ElseIf sender.Equals(Me.cboBaseOilCoolingType) And Parser.ParseOilcoolingType(cboBaseOilCoolingType.Text) <> Parser.OilcoolingType.LiquidInjection Then
                        mobjProposedEquip.DischargeTemperature = New GalviNor.Units.Temperature(80, GalviNor.Units.Temperature.Unit.Celsius)
                        mboolIsDisplayingInBase = True
                        Me.tbBaseDischargeTemperature.Text = UnitUtil.FormatNumber(mobjProposedEquip.DischargeTemperature, Compressor.GetDecimalPrecision(GalviNor.Integration.Framework.Refrigeration.enumCompressor.CompressorDischargeTemperature), Nothing)
                        mboolIsDisplayingInBase = False
                    End If
                    ' update the proposed changes
                    mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
                    ' The proposed model has just been updated from the proposed wrapper. Clearing
                    ' the flag here lets later refreshes reload the proposed wrapper from the
                    ' model again.
                    mboolSomethingChangingInBase = False
                End If
            End If
        End If
    End Sub
#End Region
End Class
