' Chooses the mouse cursor for a diagram tool from a single Boolean: the standard arrow when
' disabled, otherwise the Cross-Unavailable cursor file loaded through
' StreamLinkCursorConverter.LoadCursor from the framework assembly's pack resources.
Imports System.Globalization
Imports System.Windows.Input
Imports System.Windows
Imports System.Windows.Resources
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding.Converter

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Returns the correct cursor for a diagramTool
    ''' </summary>
    Public Class DiagramCursorConverter
        Inherits AOneWayConverter

        Public Overrides Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object
            ' A null value converts to False and gives the arrow.
            Dim isEnabled = CBool(value)

            If Not isEnabled Then Return Cursors.Arrow

            Dim cursorUri As New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/Cursors/Cross-Unavailable.cur")
            Return StreamLinkCursorConverter.LoadCursor(cursorUri)

        End Function

    End Class

End Namespace
