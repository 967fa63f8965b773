' Results form that puts off layout and result refreshing until its equipment tab is visible. On
' Load, layout is suspended and a refresh is flagged. On each Enter the form asks the controller
' whether the tab named like the form is visible. If it is not, layout stays suspended; if it is,
' layout resumes, the controller gets the form's focus and the results are refreshed when the flag
' is set.
#Region " Imports "

Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.Controller

#End Region

Namespace BaseFramework.View

    Public MustInherit Class AResultsForm
        Inherits AUtilityMVCForm
        Implements IHelpForm, IMultiLangualForm, IResultsForm

#Region " Variables "

        ''' <summary>
        ''' Set on Load and never cleared in this class, so RefreshResults runs on every Enter while
        ''' the tab is visible unless a derived form resets it.
        ''' </summary>
        Protected mboolMustBeRefresh As Boolean = False

#End Region

#Region " Methods "

#Region " Constructor "

        Protected Sub New(ByRef Controller As AComplexUtilityController,
                          ByRef ModelBase As AUtilityModel,
                          ByRef ModelProposed As AUtilityModel)

            MyBase.New(Controller, ModelBase, ModelProposed)
        End Sub

#End Region

        ''' <summary>
        ''' Limits SuspendLayout to one call per hidden period, because suspend calls nest and a
        ''' single ResumeLayout undoes only one of them.
        ''' </summary>
        Private mboolIsLayoutSuspended As Boolean = False

        Protected Sub OnFormEnter(sender As Object, e As EventArgs) Handles Me.Enter
            If mobjController Is Nothing Then Exit Sub

            If Not mobjController.IsEquipmentTabVisibile(Me.Name) Then
                If Not mboolIsLayoutSuspended Then Me.SuspendLayout()
                mboolIsLayoutSuspended = True
            Else
                Me.ResumeLayout()
                mboolIsLayoutSuspended = False
                mobjController.FormFocus(Me)
                If mboolMustBeRefresh Then RefreshResults()
            End If
        End Sub

        Protected Sub OnFormLoad(sender As Object, e As EventArgs) Handles Me.Load
            Me.SuspendLayout()
            mboolIsLayoutSuspended = True
            mboolMustBeRefresh = True
        End Sub

        ''' <summary>
        ''' Rebuilds the whole form through RefreshForm; the event arguments are not read.
        ''' </summary>
        Private Sub OnEquipmentChanged(sender As Object, e As EquipmentChangedEventArgs)
            RefreshForm()
        End Sub

#End Region

#Region " Properties "
        Public Overridable Property ModelBase As AUtilityModel
            Get
                Return mobjModelBase
            End Get
            Set(value As AUtilityModel)
                mobjModelBase = value
            End Set
        End Property

        Public Overridable Property ModelProposed As AUtilityModel
            Get
                Return mobjModelProposed
            End Get
            Set(value As AUtilityModel)
                mobjModelProposed = value
            End Set
        End Property

#End Region

#Region " Methods "

        Public MustOverride Sub ShowHelp(sender As Object, e As EventArgs) Implements IHelpForm.ShowHelp
        Public MustOverride Sub UpdateHelpInfo() Implements IHelpForm.UpdateHelpInfo
        Public MustOverride Sub RefreshResults() Implements IResultsForm.RefreshResults
        Public MustOverride Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels

#End Region

    End Class
End Namespace
