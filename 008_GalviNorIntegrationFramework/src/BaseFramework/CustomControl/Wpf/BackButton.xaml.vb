Imports System.Windows
Imports System.Windows.Controls

Namespace BaseFramework.CustomControl.Wpf
''' <summary>
''' A Button whose content is a bordered box labelled "Back".
''' </summary>
Public Class BackButton

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

End Class
End Namespace
