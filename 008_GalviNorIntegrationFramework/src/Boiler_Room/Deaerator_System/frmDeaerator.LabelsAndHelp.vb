' Keeps the deaerator form's visible text, help links, theme and report actions in step with the
' current language and with the equipment that the controller holds. UpdateFormLabels and
' UpdateHelpInfo fill every caption and help topic from GetString, so calling them again after a
' language change relabels the whole form. The remaining handlers pass work to mobjController, the
' form's name being the key for rename, delete and reports. After a delete, both the base and
' proposed cases are looked up again by name, refreshed and recalculated, in that order.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Units
Imports GalviNor.Physics
Imports GalviNor.Combustion
Imports GalviNor.Combustion.Thermochemistry
Imports GalviNor.Combustion.Thermochemistry.GasMixtures


Namespace Boiler_Room.Deaerator_System
Partial Public Class frmDeaerator
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm(Of Deaerator), IBoilerLinkForm, IForm, IMultiLangualForm, IHelpForm

#Region "Constants"

#End Region

#Region "Attributes"

#End Region

#Region "Controls"
#End Region

#Region "Multilang Support"
    ''' <summary>
    ''' The title falls back from the base deaerator's name to the proposed one's, and ends with a
    ''' bare " - " when neither case holds an object.
    ''' </summary>
    Private Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
        Dim strRecoveryName As String = ""
        If Not mobjBaseDeaerator Is Nothing Then
            strRecoveryName = mobjBaseDeaerator.Name
        ElseIf Not mobjProposedDeaerator Is Nothing Then
            strRecoveryName = mobjProposedDeaerator.Name
        End If

        UcEquipmentBar1.Title = GetString(1090) & " - " & strRecoveryName

        ' Each collapsible panel gets a title and column headers; the connection panel sets only
        ' columns 2 and 3, and the results panel alone has a fourth column for the difference.
        UcCollapsiblePanel2.HeaderTitle = GetString(STR_CONNECTION)
        UcCollapsiblePanel2.HeaderCol2 = GetString(STR_BASE_CASE)
        UcCollapsiblePanel2.HeaderCol3 = GetString(STR_PROPOSED_CASE)
        Label15.Text = GetString(STR_BOILER_CONNECT_TO_DEAERATOR)

        UcCollapsiblePanel4.HeaderTitle = GetString(STR_DEAERATOR_INFORMATION)
        UcCollapsiblePanel4.HeaderCol1 = GetString(STR_UNIT)
        UcCollapsiblePanel4.HeaderCol2 = GetString(STR_BASE_CASE)
        UcCollapsiblePanel4.HeaderCol3 = GetString(STR_PROPOSED_CASE)
        lblXOperatingTemperature.Text = GetString(STR_OPERATING_TEMP)
        lblXOperatingPressure.Text = GetString(STR_OPERATING_PRESSURE)
        Label3.Text = GetString(STR_FEEDWATER_NAME)


        ucCollapsibleVent.HeaderTitle = GetString(STR_VENT_INFORMATION)
        ucCollapsibleVent.HeaderCol1 = GetString(STR_UNIT)
        ucCollapsibleVent.HeaderCol2 = GetString(STR_BASE_CASE)
        ucCollapsibleVent.HeaderCol3 = GetString(STR_PROPOSED_CASE)
        lblXVentFlowEstimation.Text = GetString(STR_VENT_FLOW_ESTIMATION)
        lblXVentDiametre.Text = GetString(STR_VENT_DIAMETRE)
        lblXVentLength.Text = GetString(STR_VENT_LENGTH)
        lblXOrificeDiametre.Text = GetString(STR_ORIFICE_DIAMETRE)
        lblXSpecificValue.Text = GetString(STR_SPECIFIC_VALUE)

        UcCollapsiblePanel1.HeaderTitle = GetString(STR_RESULTS)
        UcCollapsiblePanel1.HeaderCol1 = GetString(STR_UNIT)
        UcCollapsiblePanel1.HeaderCol2 = GetString(STR_BASE)
        UcCollapsiblePanel1.HeaderCol3 = GetString(STR_PROPOSED)
        UcCollapsiblePanel1.HeaderCol4 = GetString(STR_DIFFERENCE)
    End Sub

    ''' <summary>
    ''' Each help panel gets an F1 topic through HelpProvider1, and its help button gets the same
    ''' topic in Tag, which ShowHelp reads when clicked.
    ''' </summary>
    Private Sub UpdateHelpInfo() Implements IHelpForm.UpdateHelpInfo
        HelpProvider1.HelpNamespace = mobjController.HelpFilePath
        HelpProvider1.SetHelpNavigator(PanelBoilersConnectedToThisDeaerator, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelBoilersConnectedToThisDeaerator, GetString(STR_HELP_BOILER_CONNECT_TO_DEAERATOR))
        cmdHelpBoilerConnectedToThisDeaerator.Tag = GetString(STR_HELP_BOILER_CONNECT_TO_DEAERATOR)
        HelpProvider1.SetHelpNavigator(PanelOperatingTemperature, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelOperatingTemperature, GetString(STR_HELP_OPERATING_TEMP))
        cmdHelpOperatingTemp.Tag = GetString(STR_HELP_OPERATING_TEMP)
        HelpProvider1.SetHelpNavigator(PanelOperatingPressure, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelOperatingPressure, GetString(STR_HELP_OPERATING_PRESSURE))
        cmdHelpOperatingPressure.Tag = GetString(STR_HELP_OPERATING_PRESSURE)
        HelpProvider1.SetHelpNavigator(PanelFeedwaterName, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelFeedwaterName, GetString(STR_HELP_FEEDWATER_NAME))
        cmdHelpFeedwaterName.Tag = GetString(STR_HELP_FEEDWATER_NAME)
        ' The results panel has a Tag only, so its help opens through ShowHelp and not through F1.
        UcCollapsiblePanel1.Tag = GetString(STR_HELP_DEAERATOR_RESULTS)
    End Sub
#End Region

#Region "Component Events"

    Private Sub Rename(ByVal sender As Object, ByVal e As EventArgs)
        mobjController.Rename(Me.Name)
    End Sub
    ''' <summary>
    ''' Order matters: the copy combo box is updated from the cached objects, both indices are
    ''' looked up again, both cases are redrawn, and only then are results recalculated.
    ''' </summary>
    Private Sub Delete(ByVal sender As Object, ByVal e As EventArgs)
        mobjController.Delete(Me.Name)

        UcEquipmentBar1.UpdateCopyCombobox(mobjBaseDeaerator IsNot Nothing, mobjProposedDeaerator IsNot Nothing)

        ReloadIfStillExists(False)
        ReloadIfStillExists(True)

        RefreshBase()
        RefreshProposed()

        CalculateActualResults()

    End Sub

    ''' <summary>
    ''' Sets the cached boiler-room index for one case to -1 when no deaerator is held; otherwise it
    ''' looks the index up by name in the controller's list for that case, then reloads the object
    ''' from that index.
    ''' </summary>
    Private Sub ReloadIfStillExists(ByVal IsProposed As Boolean)

        If IsProposed Then      'for the proposed case
            If mobjProposedDeaerator Is Nothing Then
                mintProposedBoilerRoomIndex = -1
            Else
                mintProposedBoilerRoomIndex = mobjController(True).IndexOf(mobjProposedDeaerator.Name)
            End If
        Else    'for the base case
            If mobjBaseDeaerator Is Nothing Then
                mintBaseBoilerRoomIndex = -1
            Else
                mintBaseBoilerRoomIndex = mobjController(False).IndexOf(mobjBaseDeaerator.Name)
            End If
        End If

        ReloadObject(IsProposed)

    End Sub

    Private Sub ShowHandCursor(ByVal sender As Object, ByVal e As EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub ShowDefaultCursor(ByVal sender As Object, ByVal e As EventArgs)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Topics come from the Tag of a clicked PictureBox or collapsible panel; a null Tag, an empty
    ''' topic or any other sender type leaves without opening help.
    ''' </summary>
    Private Sub ShowHelp(ByVal sender As Object, ByVal e As EventArgs) Implements IHelpForm.ShowHelp
        Dim strHelpTopic As String = ""
        Dim strFileName As String = ""
        Dim objPictureBox As PictureBox
        Dim objUcCollapsiblePanel As CustomControl.ucCollapsiblePanel

        If TypeOf (sender) Is PictureBox Then
            objPictureBox = CType(sender, PictureBox)
            If Not objPictureBox.Tag Is Nothing Then
                strHelpTopic = objPictureBox.Tag.ToString
            Else
                Exit Sub
            End If
        ElseIf TypeOf (sender) Is CustomControl.ucCollapsiblePanel Then
            objUcCollapsiblePanel = CType(sender, CustomControl.ucCollapsiblePanel)
            If Not objUcCollapsiblePanel.Tag Is Nothing Then
                strHelpTopic = objUcCollapsiblePanel.Tag.ToString
            Else
                Exit Sub
            End If
        End If

        ' Also catches senders of other types, whose topic stays at its empty starting value.
        If Util.UtilModule.IsNullOrEmptyString(strHelpTopic) Then Exit Sub
        strFileName = mobjController.HelpFilePath
        Help.ShowHelp(Me, strFileName, HelpNavigator.Topic, strHelpTopic)
    End Sub

    ''' <summary>
    ''' Sets the form's own colours first, then themes the main layout panel and the equipment bar,
    ''' and finally refreshes control back colours across the form.
    ''' </summary>
    Sub ChangeRender(Theme As Util.Form.ColorThemeType)
        Me.BackColor = Util.Form.ColorTheme.WindowColor(Theme)
        Me.ForeColor = util.Form.ColorTheme.ForeColor(Theme)
        util.Form.ColorTheme.ApplyThemeTo(FlowLayoutPanel3, Theme)
        util.Form.ColorTheme.ApplyThemeTo(UcEquipmentBar1, Theme)
        util.Form.ColorTheme.RefreshControlBackColor(Me, Theme)
    End Sub

    ''' <summary>
    ''' Both report actions pass the form's name, the same key that Rename and Delete use.
    ''' </summary>
    Sub PrintReport() Implements BaseFramework.View.IReportBuilderForm.PrintReport
        mobjController.PrintEquipmentReport(MyBase.Name)
    End Sub
    Sub ShowPdfReport() Implements BaseFramework.View.IReportBuilderForm.ShowPdfReport
        mobjController.ShowEquipmentPdfReport(MyBase.Name)
    End Sub
#End Region

End Class
End Namespace
