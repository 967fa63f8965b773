''' <summary>
''' Rows use icons by index: 0 info, 1 warning, 2 error.
''' </summary>
Public Class frmErrorLog

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

End Class
