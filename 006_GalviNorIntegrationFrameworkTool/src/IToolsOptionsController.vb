Imports GalviNor.Util.Form

''' <summary>
''' The Tools > Options controller as the main controller holds it: it shows the options dialog
''' and applies the choices made there to the main controller.
''' </summary>
Public Interface IToolsOptionsController
    Inherits IDisposable

    Sub RemoveControllerEventHandlers()

    Sub ApplySettingOptions(ByVal Options As OptionSettings)

    Function ColorTheme() As ColorThemeType

    Sub ShowOptionsForm()

End Interface
