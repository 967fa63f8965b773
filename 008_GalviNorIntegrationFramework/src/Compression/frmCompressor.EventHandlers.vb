' Handles the compressor form's events for the base and proposed cases. Choosing air as the gas
' type fills that case's gas property boxes, and gas edits are reported through SomethingChanged.
' The cooling panel's height is sized to fit its stage list. Help topics come from the Tag of the
' clicked control. The copy and equipment-changed listeners pass work on to dg or to the matching
' refresh routine.
Imports GalviNor.Integration.Framework.Common.Function
Imports GalviNor.Integration.Framework.Common.Model
Imports GalviNor.Integration.Framework.Common.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.ViewModel
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.Common.ViewModel
Imports GalviNor.Integration.Framework.Common.Function.CommonModule
Imports GalviNor.Integration.Framework.BaseFramework.Function
Imports GalviNor.Integration.Framework.BaseFramework.Constants
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Util.UtilModule
Imports GalviNor.Util.Collections
Imports GalviNor.Util.Interface
Imports GalviNor.Integration.LanguageResources.MdiGlobalizationManager
Imports GalviNor.Integration.LanguageResources.FormatNumberGlobalizationManager
Imports GalviNor.Util.Constant

Namespace Compression
Partial Public Class frmCompressor
    Inherits AEquipmentForm
    Implements ICompressionForm


    Private Sub GasTypeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If TypeOf (sender) Is Control Then
            ' Any control whose Tag is not "base", including one with no Tag, is handled as the
            ' proposed case.
            If DirectCast(sender, Control).Tag = "base" Then 'verify if we are at the base case
                If rbBaseAir.Checked Then
                    ' Air gets molecular weight 28.84, specific heat ratio 1.4 and compressibility
                    ' factor 1. Each value is rounded to the precision that Compressor reports for
                    ' that field.
                    tbBaseMolecularWeight.Text = FormatNumber(CType(28.84, Decimal), Compressor.GetDecimalPrecision(enumCompressor.MolecularWeight), Nothing)
                    tbBaseSpecificHeatRatio.Text = FormatNumber(CType(1.4, Decimal), Compressor.GetDecimalPrecision(enumCompressor.SpecificHeatRatio), Nothing)
                    tbBaseCompressibilityFactor.Text = FormatNumber(CType(1, Decimal), Compressor.GetDecimalPrecision(enumCompressor.CompressibilityFactor), Nothing)
                End If
            Else 'proposed case
                If rbProposedAir.Checked Then
                    tbProposedMolecularWeight.Text = FormatNumber(CType(28.84, Decimal), Compressor.GetDecimalPrecision(enumCompressor.MolecularWeight), Nothing)
                    tbProposedSpecificHeatRatio.Text = FormatNumber(CType(1.4, Decimal), Compressor.GetDecimalPrecision(enumCompressor.SpecificHeatRatio), Nothing)
                    tbProposedCompressibilityFactor.Text = FormatNumber(CType(1, Decimal), Compressor.GetDecimalPrecision(enumCompressor.CompressibilityFactor), Nothing)
                End If
            End If
        End If
        ' The change is reported only when both display flags are False, so values written while a
        ' case is being displayed do not trigger SomethingChanged.
        If Not mboolIsDisplayingInBase And Not mboolIsDisplayingInProposed Then SomethingChanged(sender, e)
    End Sub


    ''' <summary>
    ''' Keeps the panel height between its minimum and maximum size so that it just fits
    ''' flpAllStage. For example, with Top 20 and Height 300 the bottom is 320: a maximum of 250
    ''' gives 250, and a range of 100 to 400 gives 321.
    ''' </summary>
    Private Sub Resize_CompressorCoolingPanel(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.flpAllStage.Top + Me.flpAllStage.Height > Me.UcCollapsiblePanel5.MaximumSize.Height) Then
            Me.UcCollapsiblePanel5.Height = Me.UcCollapsiblePanel5.MaximumSize.Height
        Else
            If (Me.flpAllStage.Top + Me.flpAllStage.Height <= Me.UcCollapsiblePanel5.MinimumSize.Height) Then
                Me.UcCollapsiblePanel5.Height = Me.UcCollapsiblePanel5.MinimumSize.Height
            Else
                Me.UcCollapsiblePanel5.Height = Me.flpAllStage.Top + Me.flpAllStage.Height + 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only PictureBox and ucCollapsiblePanel senders supply a topic id. Any other sender, or one
    ''' with no Tag, leaves the id empty, and the method exits before looking up the help file.
    ''' </summary>
    Public Overrides Sub ShowHelp(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strMapID As String = ""
        Dim strFilePath As String = ""
        If TypeOf sender Is PictureBox Then
            Dim pbHelp As PictureBox = sender
            If pbHelp.Tag Is Nothing Then Exit Sub
            strMapID = pbHelp.Tag.ToString()
        ElseIf TypeOf sender Is ucCollapsiblePanel Then
            Dim cpHelp As ucCollapsiblePanel = sender
            If cpHelp.Tag Is Nothing Then Exit Sub
            strMapID = cpHelp.Tag.ToString()
        End If

        If IsNullOrEmptyString(strMapID) Then Exit Sub

        strFilePath = mobjCompressionController.MainController.GetHelpFilePath()

        Help.ShowHelp(Me, strFilePath, HelpNavigator.Topic, strMapID)
    End Sub

#Region "Listeners"
    Private Sub CopyBaseToProposed_Click()

        ' Name is this form's own Name, which is passed to dg.
        dg.CopyEquipmentBaseToProposed(Name, False)
    End Sub

    Private Sub CopyProposedToBase_Click()

        dg.CopyEquipmentProposedToBase(Name, False)
    End Sub

    ''' <summary>
    ''' Each equipment-changed event refreshes only its own side, so base changes never redraw the
    ''' proposed controls.
    ''' </summary>
    Private Sub OnBaseEquipmentChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
        RefreshBaseEquipment()
    End Sub

    Private Sub OnProposedEquipmentChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
        RefreshProposedEquipment()
    End Sub
#End Region

End Class
End Namespace
