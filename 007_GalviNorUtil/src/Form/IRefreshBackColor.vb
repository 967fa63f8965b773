Namespace Form

    ''' <summary>
    ''' Marks a control whose back color follows the theme's window color when the back colors of
    ''' a form are refreshed (ColorTheme.RefreshControlBackColor).
    ''' </summary>
    Public Interface IRefreshBackColor
    End Interface

End Namespace
