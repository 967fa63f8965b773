Imports System.Windows
Imports System.Windows.Controls

Namespace BaseFramework.CustomControl.Wpf
''' <summary>
''' Fixed-size arrow path with no settable properties.
''' </summary>
Public Class ColdToHotArrow
    Inherits UserControl
    Public Sub New()
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

End Class
End Namespace
