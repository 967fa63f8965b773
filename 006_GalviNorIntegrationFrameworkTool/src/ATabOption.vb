' Abstract base for one page of the options dialog, drawn as a user control that can be re-themed.
' Each subclass supplies its tab name, its theme handling and how it writes into the shared
' settings.
Imports GalviNor.Util.Form

Public MustInherit Class ATabOption
    Inherits System.Windows.Forms.UserControl
    Implements IRenderControl

#Region "Members"
    Private _ImageLogo As Image
#End Region

#Region "Properties"
    Public Property ImageLogo() As Image
        Get
            Return _ImageLogo
        End Get
        Set(ByVal value As Image)
            _ImageLogo = value
        End Set
    End Property

    Public MustOverride ReadOnly Property TabName() As String
#End Region

#Region "Constructors"

#End Region

#Region "Methods"
    Public MustOverride Sub ChangeRender(ByVal colorTheme As ColorThemeType) Implements IRenderControl.ChangeRender

    ''' <summary>
    ''' The settings are passed ByRef, so an override may replace the caller's reference as well as
    ''' changing its fields.
    ''' </summary>
    Public MustOverride Sub SetOptionSettings(ByRef optionSettings As OptionSettings)
#End Region

End Class
