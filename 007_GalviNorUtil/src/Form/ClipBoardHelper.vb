Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Namespace Form

    Public Module ClipBoardHelper

        ''' <summary>
        ''' Copy the picture of a WPF element, at its current size, to the clipboard. The element is
        ''' drawn through a visual brush, so its margin and position in its parent do not shift the
        ''' picture. An element not laid out yet (no size) copies nothing.
        ''' </summary>
        ''' <param name="Element">Element to copy.</param>
        Public Sub CopyFrameworkElementToClipboard(ByVal Element As FrameworkElement)
            If Element Is Nothing Then Exit Sub

            Dim intWidth As Integer = CInt(Math.Ceiling(Element.ActualWidth))
            Dim intHeight As Integer = CInt(Math.Ceiling(Element.ActualHeight))
            If intWidth <= 0 OrElse intHeight <= 0 Then Exit Sub

            Dim objVisual As New DrawingVisual()
            Using objContext As DrawingContext = objVisual.RenderOpen()
                objContext.DrawRectangle(New VisualBrush(Element), Nothing, New Rect(0, 0, intWidth, intHeight))
            End Using

            Dim objBitmap As New RenderTargetBitmap(intWidth, intHeight, 96, 96, PixelFormats.Pbgra32)
            objBitmap.Render(objVisual)
            System.Windows.Clipboard.SetImage(objBitmap)
        End Sub

    End Module

End Namespace
