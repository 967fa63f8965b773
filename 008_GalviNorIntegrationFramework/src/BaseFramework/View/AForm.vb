' Root of the form hierarchy. It applies the shared default form behavior at construction and can
' apply a color theme to the form and its controls. Layout is suspended from Load until the form
' is entered. Derived forms override AddEventHandlers and RemoveEventHandlers as a pair.
#Region " Imports "

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Form
Imports GalviNor.Util.Form.DefaultBehavior

#End Region

Namespace BaseFramework.View

    Partial Public MustInherit Class AForm
        Inherits Form
        Implements IForm

#Region " Constructor \ Destructor "

        Protected Sub New()
            MyBase.New()
            GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.InitializeForm(Me)
        End Sub

#End Region

#Region " Methods "

#Region " Event Handling "

        ''' <summary>
        ''' Removing first means a repeated call leaves one set of handlers instead of stacking
        ''' duplicates; an override that calls MyBase before adding its own handlers gets the same
        ''' effect.
        ''' </summary>
        Protected Overridable Sub AddEventHandlers() Implements IForm.AddEventHandlers
            'Remove preexisting event handler
            RemoveEventHandlers()
        End Sub

        ''' <summary>
        ''' Overrides leave the handlers their AddEventHandlers joined.
        ''' </summary>
        Protected Overridable Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers
        End Sub

        ''' <summary>
        ''' The form's own colors are set first, then RefreshControlBackColor carries the theme down
        ''' to its controls.
        ''' </summary>
        Public Sub ChangeRender(ColorTheme As ColorThemeType)
            Me.BackColor = GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)
            Me.ForeColor = GalviNor.Util.Form.ColorTheme.ForeColor(ColorTheme)
            Call GalviNor.Util.Form.ColorTheme.RefreshControlBackColor(Me, ColorTheme)
        End Sub

        Public Overridable Sub RenameForm(NewName As String)
            Me.Name = NewName
        End Sub

        Protected Sub ShowHandCursor(sender As Object, e As EventArgs)
            Me.Cursor = Cursors.Hand
        End Sub

        Protected Sub ShowDefaultCursor(sender As Object, e As EventArgs)
            Me.Cursor = Cursors.Default
        End Sub

        Protected Sub OnFormEnter(sender As Object, e As EventArgs) Handles Me.Enter
            Me.ResumeLayout()
        End Sub

        ''' <summary>
        ''' Layout suspended here is resumed in OnFormEnter, so changes made to controls while
        ''' loading do not relayout the form until it is entered.
        ''' </summary>
        Protected Sub OnFormLoad(sender As Object, e As EventArgs) Handles Me.Load
            Me.SuspendLayout()
        End Sub

#End Region

        Public MustOverride Sub RefreshForm() Implements IForm.RefreshForm

#End Region

    End Class
End Namespace
