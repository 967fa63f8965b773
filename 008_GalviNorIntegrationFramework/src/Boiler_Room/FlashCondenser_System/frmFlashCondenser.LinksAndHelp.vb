' Reacts to user actions on the flash condenser form, which holds a base and a proposed
' FlashCondenser. Unit combo changes are stored in the controller's UnitManager and redraw
' whichever condensers are loaded. Hyperlink clicks either open the linked deaerator or heat
' recovery stream, or relink a condenser and raise ObjectUpdated with the matching boiler room
' index. The heat exchanger dialog edits the proposed condenser's NTUCalculator, and help and
' report requests are passed on by control Tag or form name.
Option Strict On
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.BaseFramework

Imports GalviNor.Units
Imports GalviNor.Integration.Framework.Boiler_Room.HeatRecovery_System
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.LanguageResources

Namespace Boiler_Room.FlashCondenser_System

    Partial Public Class frmFlashCondenser
        Inherits System.Windows.Forms.Form
        Implements IBoilerForm(Of FlashCondenser), IForm, IMultiLangualForm, IHelpForm

#Region " Event Implementation "
        ''' <summary>
        ''' Raised when a link or heat exchanger change modifies a condenser. The Boolean in
        ''' UpdateEquipmentArg is False for the base condenser and True for the proposed one.
        ''' </summary>
        Public Event ObjectUpdated As EventHandler(Of UpdateEquipmentArg(Of FlashCondenser)) Implements IBoilerForm(Of FlashCondenser).ValueUpdated
#End Region


#Region " Constants "

#End Region

#Region " ControlEvents "
        ''' <summary>
        ''' Returns early while loading, so filling the combo in code does not write a unit back.
        ''' The chosen unit is stored under FLASHCONDENSER slot 0 and both condensers are redrawn.
        ''' </summary>
        Private Sub LiquidFlowRate_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Return
            Dim lobjUnit As AbstractVolumeFlow.Unit = CType(UcCoolLiquidFlowrate.ComboBox1.SelectedItem, AbstractVolumeFlow.Unit)
            ' An empty selection falls back to the volume flow base unit.
            If lobjUnit Is Nothing Then lobjUnit = CType(AbstractVolumeFlow.Unit.BaseUnit, AbstractVolumeFlow.Unit)
            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.FLASHCONDENSER, 0, lobjUnit)
            If mobjBaseFlashCondenser IsNot Nothing Then RefreshBase()
            If mobjProposedFlashCondenser IsNot Nothing Then RefreshProposed()
        End Sub
        ''' <summary>
        ''' Same pattern for the flash steam flow, stored under slot 3.
        ''' </summary>
        Private Sub FlashFlowRate_UnitChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mboolIsLoading Then Return
            Dim lobjUnit As SteamProduction.Unit = CType(UcCoolFlashFlowrate.ComboBox1.SelectedItem, SteamProduction.Unit)
            If lobjUnit Is Nothing Then lobjUnit = SteamProduction.Unit.BaseUnit
            mobjController.UnitManager.SetUnitFor(BaseEquipmentType.FLASHCONDENSER, 3, lobjUnit)
            If mobjBaseFlashCondenser IsNot Nothing Then RefreshBase()
            If mobjProposedFlashCondenser IsNot Nothing Then RefreshProposed()
        End Sub

        ''' <summary>
        ''' Forwards Enter to OnGotFocus, so GotFocus handling also runs when the form is entered.
        ''' </summary>
        Private Sub Form_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.OnGotFocus(e)
        End Sub

        ''' <summary>
        ''' Notifies the controller, by form name, once the window has closed.
        ''' </summary>
        Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
            mobjController.FormClosed(Me.Name)
        End Sub

        ''' <summary>
        ''' What a base-side link does depends on where the flash goes. For a deaerator it opens the
        ''' named equipment; for heat recovery it either creates a new stream or relinks the
        ''' condenser.
        ''' </summary>
        Private Sub BaseHyperLink_Click(Name As String)
            If mobjBaseFlashCondenser IsNot Nothing Then
                Select Case mobjBaseFlashCondenser.FlashUtilisation
                    Case enumFlashUtilisation.SentToDeaerator
                        mobjController.ShowEquipment(Name)
                    Case enumFlashUtilisation.OtherHeatRecovery
                        Select Case Name
                            Case ResourcesUtil.GetString(902)  'New Heat Recovery
                                mobjController.AddNewHeatRecoveryStream()
                            Case Else
                                ' Linking to a stream clears the deaerator name. ObjectUpdated is
                                ' raised before the stream is displayed.
                                mobjBaseFlashCondenser.StreamName = Name
                                mobjBaseFlashCondenser.DeaeratorName = ""
                                RaiseEvent ObjectUpdated(Me, New UpdateEquipmentArg(Of FlashCondenser)(mintBaseBoilerRoomIndex, DirectCast(mobjBaseFlashCondenser, FlashCondenser), False))
                                mobjController.ShowHeatRecovery(Name, False)
                        End Select
                End Select
            End If
        End Sub
        ''' <summary>
        ''' Mirrors BaseHyperLink_Click for the proposed condenser, using its own boiler room index
        ''' and True in the event argument.
        ''' </summary>
        Private Sub ProposedHyperLink_Click(Name As String)
            If mobjProposedFlashCondenser IsNot Nothing Then
                Select Case mobjProposedFlashCondenser.FlashUtilisation
                    Case enumFlashUtilisation.SentToDeaerator
                        mobjController.ShowEquipment(Name)
                    Case enumFlashUtilisation.OtherHeatRecovery
                        Select Case Name
                            Case ResourcesUtil.GetString(902)  'New Heat Recovery
                                mobjController.AddNewHeatRecoveryStream()
                            Case Else
                                mobjProposedFlashCondenser.StreamName = Name
                                mobjProposedFlashCondenser.DeaeratorName = ""
                                RaiseEvent ObjectUpdated(Me, New UpdateEquipmentArg(Of FlashCondenser)(mintProposedBoilerRoomIndex, DirectCast(mobjProposedFlashCondenser, FlashCondenser), True))
                                mobjController.ShowHeatRecovery(Name, False)
                        End Select
                End Select
            End If
        End Sub
        ''' <summary>
        ''' Navigates without changing any link. The new-stream entry creates a stream and
        ''' processing continues. Otherwise a name is shown only when it matches a condenser's
        ''' current destination, with the base condenser checked first.
        ''' </summary>
        Private Sub HyperLink_Click(Name As String)
            If Name = ResourcesUtil.GetString(902) Then 'New Heat Recovery
                mobjController.AddNewHeatRecoveryStream()
            End If
            If mobjBaseFlashCondenser IsNot Nothing Then
                Select Case mobjBaseFlashCondenser.FlashUtilisation
                    Case enumFlashUtilisation.SentToDeaerator
                        If mobjBaseFlashCondenser.DeaeratorName = Name Then
                            mobjController.ShowEquipment(Name)
                            ' Returning here stops the same destination from being shown twice
                            ' when both condensers point at it.
                            Return
                        End If
                    Case enumFlashUtilisation.OtherHeatRecovery
                        If mobjBaseFlashCondenser.StreamName = Name Then
                            mobjController.ShowHeatRecovery(Name, False)
                            Return
                        End If
                End Select
            End If
            If mobjProposedFlashCondenser IsNot Nothing Then
                Select Case mobjProposedFlashCondenser.FlashUtilisation
                    Case enumFlashUtilisation.SentToDeaerator
                        If mobjProposedFlashCondenser.DeaeratorName = Name Then
                            mobjController.ShowEquipment(Name)
                        End If
                    Case enumFlashUtilisation.OtherHeatRecovery
                        If mobjProposedFlashCondenser.StreamName = Name Then
                            mobjController.ShowHeatRecovery(Name, False)
                        End If
                End Select
            End If
        End Sub
        ''' <summary>
        ''' Opens the heat exchanger definition modally on the proposed calculator. Edits come back
        ''' through NTUCalculatorChanged while the dialog is open, and the dialog is disposed once
        ''' ShowDialog returns.
        ''' </summary>
        Private Sub ShowHxDefinition(ByVal sender As Object, ByVal e As System.EventArgs)
            If mobjProposedFlashCondenser Is Nothing Then Return
            Dim frmHxDefinition As New frmHxDefinition(mobjProposedFlashCondenser.NTUCalculator)
            AddHandler frmHxDefinition.NTUCalculatorChanged, AddressOf NTUCalculatorChanged
            frmHxDefinition.ShowDialog()
            frmHxDefinition.Dispose()
        End Sub
        Private Sub NTUCalculatorChanged(ByVal NTUCalculator As NTUCalculator)
            If NTUCalculator Is Nothing Then Return
            If mobjProposedFlashCondenser Is Nothing Then Return
            ' Stores a copy made by the NTUCalculator copy constructor, not the instance the
            ' dialog passed in.
            mobjProposedFlashCondenser.NTUCalculator = New HeatExchange.HeatExchanger.NTU.NTUCalculator(NTUCalculator)
            ' Both flags are set around the event, so handlers that return while mboolIsLoading is
            ' set, such as the unit-change handlers, ignore the refresh the update causes.
            mboolIsUpdating = True
            mboolIsLoading = True
            RaiseEvent ObjectUpdated(Me, New UpdateEquipmentArg(Of FlashCondenser)(mintProposedBoilerRoomIndex, DirectCast(mobjProposedFlashCondenser, FlashCondenser), True))
            mboolIsLoading = False
            mboolIsUpdating = False
        End Sub
        ''' <summary>
        ''' Hover feedback for clickable links.
        ''' </summary>
        Private Sub ShowHandCursor(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.Cursor = Cursors.Hand
        End Sub

        Private Sub ShowDefaultCursor(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' The help topic comes from the Tag of the clicked PictureBox or collapsible panel. Any
        ''' other sender, or an empty Tag, shows nothing.
        ''' </summary>
        Private Sub ShowHelp(sender As Object, e As EventArgs) Implements IHelpForm.ShowHelp
            Dim lstrName As String = ""
            Dim lstrHelpFilePath As String = ""
            If TypeOf sender Is System.Windows.Forms.PictureBox Then
                Dim lpic As System.Windows.Forms.PictureBox = CType(sender, System.Windows.Forms.PictureBox)
                If lpic.Tag Is Nothing Then Return
                lstrName = lpic.Tag.ToString
            ElseIf TypeOf sender Is ucCollapsiblePanel Then
                Dim lucPanel As ucCollapsiblePanel = CType(sender, ucCollapsiblePanel)
                If lucPanel.Tag Is Nothing Then Return
                lstrName = lucPanel.Tag.ToString
            End If
            If UtilModule.IsNullOrEmptyString(lstrName) Then Return
            lstrHelpFilePath = mobjController.HelpFilePath
            ' Opens the controller's help file at that topic, with this form as parent.
            Help.ShowHelp(Me, lstrHelpFilePath, HelpNavigator.Topic, lstrName)
        End Sub

        ''' <summary>
        ''' Both report actions identify the equipment to the controller by this form's Name.
        ''' </summary>
        Public Sub PrintReport() Implements BaseFramework.View.IReportBuilderForm.PrintReport
            mobjController.PrintEquipmentReport(Me.Name)
        End Sub

        Public Sub ShowPdfReport() Implements BaseFramework.View.IReportBuilderForm.ShowPdfReport
            mobjController.ShowEquipmentPdfReport(Name)
        End Sub

#End Region

#Region " Private Variables "
#End Region

    End Class
End Namespace
