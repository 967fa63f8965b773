Imports System.Windows
Imports System.Windows.Controls

Namespace HeatExchange.PinchII.NetworkForm
Partial Public Class ResultsSummarySettings : Inherits UserControl

    ''' <summary>
    ''' The constructor only loads the XAML.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
End Namespace
