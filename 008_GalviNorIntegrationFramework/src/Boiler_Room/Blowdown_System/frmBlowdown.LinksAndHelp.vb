Option Strict Off
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Units
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl.DragAndDrop
Imports GalviNor.Integration.Framework.Boiler_Room.Utility
Imports GalviNor.Util
Namespace Boiler_Room.Blowdown_System
    Partial Public Class frmBlowdown
        Inherits System.Windows.Forms.Form
        Implements IBoilerForm, IBoilerLinkForm, IForm, IMultiLangualForm, IHelpForm, IBoilerForm(Of Blowdown)

#Region "   Protected Methods"

        ''' <summary>
        ''' Show the base stream
        ''' </summary>
        ''' <param name="Name">Name of the baseStream</param>
        ''' <remarks></remarks>
        Private Sub BaseStreamHyperLink_Click(ByVal Name As String)
            ' Both the controller and its project are needed to look up the deaerator lists, so a
            ' missing one makes the click do nothing.
            If mobjController Is Nothing Then Exit Sub
            If mobjController.Project Is Nothing Then Exit Sub
            ' AndAlso binds tighter than Or, so this reads (base AndAlso base contains) Or
            ' (proposed AndAlso proposed contains). Or evaluates both sides, but each side checks
            ' its own boiler room for Nothing first. A name found among the deaerators of either
            ' case opens as equipment.
            If mobjController.Project.BaseBoilerroom IsNot Nothing AndAlso mobjController.Project.BaseBoilerroom.Deaerators.Contains(Name) Or
                mobjController.Project.ProposedBoilerroom IsNot Nothing AndAlso mobjController.Project.ProposedBoilerroom.Deaerators.Contains(Name) Then
                mobjController.ShowEquipment(Name)
            Else
                ' Any name that is not a deaerator in either case is treated as a heat-recovery
                ' stream.
                mobjController.ShowHeatRecovery(Name, False)
            End If

        End Sub

        ''' <summary>
        ''' Show the proposed stream
        ''' </summary>
        ''' <param name="Name">Name of the proposed stream</param>
        ''' <remarks></remarks>
        Private Sub ProposedStreamHyperLink_Click(ByVal Name As String)
            If mobjProposedBlowdown Is Nothing Then Exit Sub
            ' In the proposed case the link target depends on where the flash goes. When it is
            ' sent to a deaerator, the name is a deaerator; otherwise it is a heat-recovery
            ' stream.
            If mobjProposedBlowdown.FlashUtilisation = Boiler_Room.Boilerroom_System.enumFlashUtilisation.SentToDeaerator Then
                mobjController.ShowEquipment(Name)
            Else
                mobjController.ShowHeatRecovery(Name, False)
            End If
        End Sub

        ''' <summary>
        ''' Show the base deaerator if you click on the deaerator name in the tab
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub BaseDeaeratorHyperLink_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            If mobjBaseBlowdown Is Nothing Then Exit Sub
            ' The deaerator name is taken from the combo box text, so the link opens whatever name
            ' that box shows at the time of the click.
            mobjController.ShowEquipment(cboBaseDestination.Text)
        End Sub

        ''' <summary>
        ''' Show the proposed deaerator if you click on the deaerator name in the tab
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub ProposedDeaeratorHyperLink_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            If mobjProposedBlowdown Is Nothing Then Exit Sub
            mobjController.ShowEquipment(cboProposedDestination.Text)
        End Sub

        ''' <summary>
        ''' Show equipment based on the name given
        ''' </summary>
        ''' <param name="Name"></param>
        ''' <remarks></remarks>
        Private Sub ShowEquipment(ByVal Name As String)
            mobjController.ShowEquipment(Name)
        End Sub

        ''' <summary>
        ''' Method to show the definition of the heat exchanger to use for the flash steam heat recovery
        ''' </summary>
        ''' <param name="sender">Object from where the method was called</param>
        ''' <param name="e">Parameter required by the on click event</param>
        ''' <remarks></remarks>
        Private Sub ShowFlashHxDefinition(sender As Object, e As EventArgs)
            If mobjProposedBlowdown Is Nothing Then Exit Sub
            ' The dialog starts from the proposed flash exchanger's current calculator. Only the
            ' proposed case can define this exchanger.
            Dim frmHx As New frmHxDefinition(mobjProposedBlowdown.BlowdownFlash.NTUCalculator)
            ' The handler is attached before ShowDialog because the dialog is modal, and changes
            ' it raises must reach this form while it is open.
            AddHandler frmHx.NTUCalculatorChanged, AddressOf FlashNTUCalculatorChanged
            frmHx.ShowDialog()
            frmHx.Dispose()
        End Sub

        ''' <summary>
        ''' Method to show the definition of the heat exchanger to use to cool the liquid before sending it to drain
        ''' </summary>
        ''' <param name="sender">Object from where the method was called</param>
        ''' <param name="e">Parameter required by the on click event</param>
        ''' <remarks></remarks>
        Private Sub ShowLiquidHxDefinition(sender As Object, e As EventArgs)
            If mobjProposedBlowdown Is Nothing Then Exit Sub
            ' The liquid exchanger is set up the same way as the flash one, but reads and writes
            ' BlowdownLiquid.
            Dim frmHx As New frmHxDefinition(mobjProposedBlowdown.BlowdownLiquid.NTUCalculator)
            AddHandler frmHx.NTUCalculatorChanged, AddressOf LiquidNTUCalculatorChanged
            frmHx.ShowDialog()
            frmHx.Dispose()
        End Sub

        ''' <summary>
        ''' Update the NTU calculator for the flash heat recovery exchanger
        ''' </summary>
        ''' <param name="NTUCalculator">NTUCalculator object to use for the exchanger</param>
        ''' <remarks></remarks>
        Private Sub FlashNTUCalculatorChanged(ByVal NTUCalculator As NTUCalculator)
            ' A dialog that reports no calculator leaves the current exchanger unchanged.
            If NTUCalculator Is Nothing Then Exit Sub
            If mobjProposedBlowdown Is Nothing Then Exit Sub
            ' A new NTUCalculator is built from the one received, so the blowdown does not hold
            ' the same instance the dialog raised.
            mobjProposedBlowdown.BlowdownFlash.NTUCalculator = New NTUCalculator(NTUCalculator)
            ' The flags stay set while ObjectUpdated runs synchronously. Anything that refreshes
            ' this form during the event sees it as loading or updating and does not treat the
            ' refresh as user input. They are cleared only after every handler returns.
            mboolIsUpdating = True
            mboolIsLoading = True
            ' The event always reports the proposed boiler room index together with the proposed
            ' blowdown.
            RaiseEvent ObjectUpdated(Me, New UpdateEquipmentArg(Of Blowdown)(mintProposedBoilerRoomIndex, mobjProposedBlowdown, True))
            mboolIsLoading = False
            mboolIsUpdating = False
        End Sub

        ''' <summary>
        ''' Update the NTU calculator for the liquid heat recovery exchanger
        ''' </summary>
        ''' <param name="NTUCalculator">NTUCalculator object to use for the exchanger</param>
        ''' <remarks></remarks>
        Private Sub LiquidNTUCalculatorChanged(ByVal NTUCalculator As NTUCalculator)
            If NTUCalculator Is Nothing Then Exit Sub
            If mobjProposedBlowdown Is Nothing Then Exit Sub
            ' A new calculator is stored here too, rather than the instance passed in.
            mobjProposedBlowdown.BlowdownLiquid.NTUCalculator = New NTUCalculator(NTUCalculator)
            ' mboolIsLoading is held across the event so a reload triggered by the update is not
            ' taken as a user edit.
            mboolIsLoading = True
            RaiseEvent ObjectUpdated(Me, New UpdateEquipmentArg(Of Blowdown)(mintProposedBoilerRoomIndex, mobjProposedBlowdown, True))
            mboolIsLoading = False
        End Sub

        ''' <summary>
        ''' Update form labels based on msgs
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
            ' The title uses the base blowdown's name first and falls back to the proposed one. If
            ' neither exists, the title ends in " - " with no name.
            Dim name = ""
            If mobjBaseBlowdown IsNot Nothing Then
                name = mobjBaseBlowdown.Name
            ElseIf mobjProposedBlowdown IsNot Nothing Then
                name = mobjProposedBlowdown.Name
            End If
            'Equipment bar
            Me.UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_BLOWDOWN) & " - " & name

            'connection panel
            UcCollapsiblePanel2.HeaderTitle = ResourcesUtil.GetString(STR_CONNECTION)
            UcCollapsiblePanel2.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
            UcCollapsiblePanel2.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
            Label15.Text = ResourcesUtil.GetString(STR_BOILER_CONNECT_TO_BLOWDOWN)

            'Blowdown information panel
            UcCollapsiblePanel4.HeaderTitle = ResourcesUtil.GetString(STR_BLOWDOWN_INFORMATION)
            UcCollapsiblePanel4.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
            UcCollapsiblePanel4.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
            UcCollapsiblePanel4.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
            Label36.Text = ResourcesUtil.GetString(STR_PIPE_INSULATED)
            lblXInitialTemperature.Text = ResourcesUtil.GetString(STR_INIT_TEMP)
            lblXTemperatureBeforeHeatRecovery.Text = ResourcesUtil.GetString(STR_TEMP_BEFORE_HEAT_RECOVERY)
            lblXFlowrate.Text = ResourcesUtil.GetString(STR_FLOW_RATE)

            'Flash Heat Recovery
            UcCollapsiblePanel1.HeaderTitle = ResourcesUtil.GetString(STR_FLASH_HEAT_RECOVERY)
            UcCollapsiblePanel1.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
            UcCollapsiblePanel1.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
            UcCollapsiblePanel1.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
            lblXBaseFlashUtilisation.Text = ResourcesUtil.GetString(STR_FLASH_STEAM_HEAT_RECOVERY)
            lblBaseFlashUsedBy.Text = ResourcesUtil.GetString(STR_DEAERATOR_NAME)
            Label1.Text = ResourcesUtil.GetString(STR_STREAM_NAME_FLASH_STEAM)
            Label6.Text = ResourcesUtil.GetString(STR_DEFINE_HX_TO_BE_REUSE)
            cmdFlashHxDefinition.Text = ResourcesUtil.GetString(STR_HX_TYPE)

            'Liquid Heat Recovery
            UcCollapsiblePanel5.HeaderTitle = ResourcesUtil.GetString(STR_LIQUID_HEAT_RECOVERY)
            UcCollapsiblePanel5.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
            UcCollapsiblePanel5.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
            UcCollapsiblePanel5.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)

            lblxEnergyRecoveredInLiquid.Text = ResourcesUtil.GetString(STR_ENERGY_RECOVERY_LIQUID)
            Label2.Text = ResourcesUtil.GetString(STR_STREAM_NAME_LIQUID)
            Label3.Text = ResourcesUtil.GetString(STR_DEFINE_HX_TO_BE_REUSE)
            cmdLiquidHxDefinition.Text = ResourcesUtil.GetString(STR_HX_TYPE)


            'Heat recovery potential
            UcCollapsiblePanel7.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY_POTENTIAL)
            UcCollapsiblePanel7.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
            ' These two result panels use the short base/proposed headers plus a fourth difference
            ' column. The input panels above use the base case/proposed case headers.
            UcCollapsiblePanel7.HeaderCol2 = ResourcesUtil.GetString(STR_BASE)
            UcCollapsiblePanel7.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED)
            UcCollapsiblePanel7.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE)

            'heat recovery
            UcCollapsiblePanel6.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_RECOVERY)
            UcCollapsiblePanel6.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
            UcCollapsiblePanel6.HeaderCol2 = ResourcesUtil.GetString(STR_BASE)
            UcCollapsiblePanel6.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED)
            UcCollapsiblePanel6.HeaderCol4 = ResourcesUtil.GetString(STR_DIFFERENCE)

        End Sub

        Private Sub UpdateHelpInfo() Implements IHelpForm.UpdateHelpInfo
            ' The help file must be set before the keywords, because each keyword is a topic
            ' within this file.
            HelpProvider1.HelpNamespace = mstrHelpFilePath

            'Boiler Connected to this Blowdown
            HelpProvider1.SetHelpNavigator(Me.PanelBoilerConnectedToThisBlowdown, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelBoilerConnectedToThisBlowdown, ResourcesUtil.GetString(STR_HELP_BOILER_CONNECT_TO_BLOWDOWN))
            ' The help button's Tag holds the same topic as the panel keyword. ShowHelp reads the
            ' topic from the Tag when the button is clicked.
            Me.cmdHelpBoilerAssociatedToBlowdown.Tag = ResourcesUtil.GetString(STR_HELP_BOILER_CONNECT_TO_BLOWDOWN)

            'Pipe Insulated
            HelpProvider1.SetHelpNavigator(Me.PanelPipeInsulated, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Me.PanelPipeInsulated, ResourcesUtil.GetString(STR_HELP_PIPE_INSULATED))
            Me.cmdHelpPipeInsulated.Tag = ResourcesUtil.GetString(STR_HELP_PIPE_INSULATED)

            'Initial Temp
            HelpProvider1.SetHelpNavigator(Me.PanelInitialTemperature, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Me.PanelInitialTemperature, ResourcesUtil.GetString(STR_HELP_INIT_TEMP))
            Me.cmdHelpInitialTemp.Tag = ResourcesUtil.GetString(STR_HELP_INIT_TEMP)

            'Temperature Before Heat Recovery
            HelpProvider1.SetHelpNavigator(Me.PanelTemperatureBeforeHeatRecovery, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Me.PanelTemperatureBeforeHeatRecovery, ResourcesUtil.GetString(STR_HELP_TEMP_BEFORE_HEAT_RECOVERY))
            Me.cmdHelpTempBeforeHeatRecovery.Tag = ResourcesUtil.GetString(STR_HELP_TEMP_BEFORE_HEAT_RECOVERY)

            ' Flow rate
            HelpProvider1.SetHelpNavigator(Me.PanelFlowRate, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Me.PanelFlowRate, ResourcesUtil.GetString(STR_HELP_FLOW_RATE))
            Me.cmdHelpFlowRate.Tag = ResourcesUtil.GetString(STR_HELP_FLOW_RATE)

            'Flash Heat Recovery

            'Flash stream heat recovery
            HelpProvider1.SetHelpNavigator(Me.PanelFlashStreamHeatRecovery, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Me.PanelFlashStreamHeatRecovery, ResourcesUtil.GetString(STR_HELP_FLASH_STEAM_HEAT_RECOVERY))
            Me.cmdHelpFlashStreamHeatRecovery.Tag = ResourcesUtil.GetString(STR_HELP_FLASH_STEAM_HEAT_RECOVERY)

            'Deaerator name
            HelpProvider1.SetHelpNavigator(Me.PanelDeaeratorName, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Me.PanelDeaeratorName, ResourcesUtil.GetString(STR_HELP_DEAERATOR_NAME))
            Me.cmdHelpDeaeratorName.Tag = ResourcesUtil.GetString(STR_HELP_DEAERATOR_NAME)

            ' Stream Name flash steam
            HelpProvider1.SetHelpNavigator(Me.PanelStreamNameFlashStream, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Me.PanelStreamNameFlashStream, ResourcesUtil.GetString(STR_HELP_STREAM_NAME_FLASH_STEAM))
            Me.cmdHelpStreamNameFlashStream.Tag = ResourcesUtil.GetString(STR_HELP_STREAM_NAME_FLASH_STEAM)

            'Define heat exchanger to be reuse
            HelpProvider1.SetHelpNavigator(Me.PanelUseBaseCaseHeatExchangerFHR, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Me.PanelUseBaseCaseHeatExchangerFHR, ResourcesUtil.GetString(STR_HELP_FHR_DEFINE_HX_TO_BE_REUSE))
            Me.cmdHelpUseBaseCaseFlashHeatRecovery.Tag = ResourcesUtil.GetString(STR_HELP_FHR_DEFINE_HX_TO_BE_REUSE)


            'Liquid heat recovery

            'Energy recovery in liquid
            HelpProvider1.SetHelpNavigator(Me.PanelEnergyRecoveryInLiquid, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Me.PanelEnergyRecoveryInLiquid, ResourcesUtil.GetString(STR_HELP_ENERGY_RECOVERY_LIQUID))
            Me.cmdHelpEnergyRecoveryInLiquid.Tag = ResourcesUtil.GetString(STR_HELP_ENERGY_RECOVERY_LIQUID)

            ' Stream Name liquid
            HelpProvider1.SetHelpNavigator(Me.PanelStreamNameLiquid, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Me.PanelStreamNameLiquid, ResourcesUtil.GetString(STR_HELP_STREAM_NAME_LIQUID))
            Me.cmdHelpStreamNameLiquid.Tag = ResourcesUtil.GetString(STR_HELP_STREAM_NAME_LIQUID)

            'Define heat exchanger to be reuse
            HelpProvider1.SetHelpNavigator(Me.PanelUseBaseCaseHeatExchangerLHR, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Me.PanelUseBaseCaseHeatExchangerLHR, ResourcesUtil.GetString(STR_HELP_LHR_DEFINE_HX_TO_BE_REUSE))
            Me.cmdHelpUseBaseCaseLiquidHeatRecovery.Tag = ResourcesUtil.GetString(STR_HELP_LHR_DEFINE_HX_TO_BE_REUSE)

            ' Heat recovery potential
            UcCollapsiblePanel7.Tag = ResourcesUtil.GetString(STR_HELP_BLOWDOWN_HEAT_RECOVERY_POTENTIAL)
            ' Heat recovery 
            UcCollapsiblePanel6.Tag = ResourcesUtil.GetString(STR_HELP_BLOWDOWN_HEAT_RECOVERY)
        End Sub

        ''' <summary>
        ''' Change the cursor to a Hand
        ''' </summary>
        ''' <param name="sender">Object from where the method was called</param>
        ''' <param name="e">Parameter required by the on click event</param>
        ''' <remarks></remarks>
        Private Sub ShowHandCursor(sender As Object, e As EventArgs)
            ' This changes the cursor of the whole form, not just the hovered control.
            ' ShowDefaultCursor has to run on leave to restore it.
            Me.Cursor = Cursors.Hand
        End Sub

        ''' <summary>
        ''' Change the cursor to a Default
        ''' </summary>
        ''' <param name="sender">Object from where the method was called</param>
        ''' <param name="e">Parameter required by the on click event</param>
        ''' <remarks></remarks>
        Private Sub ShowDefaultCursor(sender As Object, e As EventArgs)
            Me.Cursor = Cursors.Default
        End Sub


        Private Sub ShowHelp(sender As Object, e As EventArgs) Implements IHelpForm.ShowHelp
            Dim strTopic As String = ""
            Dim strFilepath As String = ""

            ' Only picture-box help buttons and collapsible panels carry a topic in their Tag. Any
            ' other sender leaves the topic empty and nothing is shown.
            If TypeOf sender Is PictureBox Then
                Dim picHelp As PictureBox = CType(sender, PictureBox)
                ' A control whose Tag was never set by UpdateHelpInfo has no topic, so the click
                ' is ignored.
                If picHelp.Tag Is Nothing Then Exit Sub
                strTopic = picHelp.Tag.ToString()
            ElseIf TypeOf sender Is ucCollapsiblePanel Then
                Dim ucPanel As ucCollapsiblePanel = CType(sender, ucCollapsiblePanel)
                If ucPanel.Tag Is Nothing Then Exit Sub
                strTopic = ucPanel.Tag.ToString()
            End If

            ' An empty topic would open the help file at no particular page, so it is skipped.
            If UtilModule.IsNullOrEmptyString(strTopic) Then Exit Sub

            strFilepath = mstrHelpFilePath

            ' The topic string is passed with HelpNavigator.Topic. It must therefore name a page
            ' inside the help file, not a keyword or index entry.
            Help.ShowHelp(Me, strFilepath, HelpNavigator.Topic, strTopic)
        End Sub

#End Region

    End Class

End Namespace
