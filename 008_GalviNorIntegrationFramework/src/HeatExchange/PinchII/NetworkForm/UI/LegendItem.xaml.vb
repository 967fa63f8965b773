' Code-behind for a legend item user control that only loads its XAML content.
Imports System.Windows.Controls

Namespace HeatExchange.PinchII.NetworkForm.UI
    Partial Public Class LegendItem
        Inherits UserControl
        Public Sub New()
            Me.InitializeComponent()
        End Sub
    End Class
End Namespace
