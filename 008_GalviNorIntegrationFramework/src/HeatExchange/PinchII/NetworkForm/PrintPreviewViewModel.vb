' Builds a one-page WPF FixedDocument from a GDI+ bitmap for print preview and exposes it through
' CurrentDocument. The constructor encodes the bitmap to PNG in memory and decodes it as a frozen
' BitmapImage. It places the image in a StackPanel on a page of fixed width, centering narrow
' images with side margins. It then wraps the page in a PageContent and assigns the finished
' document, which raises change notification for bound views.
Imports GalaSoft.MvvmLight
Imports System.Windows.Media.Imaging
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Windows.Documents
Imports System.Windows.Controls
Imports System.Windows

Namespace HeatExchange.PinchII.NetworkForm
    Public Class PrintPreviewViewModel
        Inherits ViewModelBase

        ''' <summary>
        ''' Page width in WPF device-independent units, used both for the page and for the centering
        ''' margins.
        ''' </summary>
        Public Const DOCUMENT_WIDTH As Integer = 674

        Private _CurrentDocument As FixedDocument
        Public Property CurrentDocument() As FixedDocument
            Get
                Return _CurrentDocument
            End Get
            Set(ByVal value As FixedDocument)
                _CurrentDocument = value
                ' Notifies bindings so a preview control picks up the new document.
                RaisePropertyChanged("CurrentDocument")
            End Set
        End Property

        Public Sub New(ByVal myImage As Drawing.Bitmap)
            Dim myFixedDoc As New FixedDocument
            Dim myPage As New FixedPage()
            myPage.Width = PrintPreviewViewModel.DOCUMENT_WIDTH
            Dim stack As New StackPanel
            Dim bitmap As Image = New Image
            Dim _bi As New BitmapImage
            Using ms As New MemoryStream()
                myImage.Save(ms, ImageFormat.Png)
                ' Save leaves the stream at its end, so it is rewound; otherwise the decoder would
                ' start reading past the data.
                ms.Position = 0
                _bi.BeginInit()
                ' OnLoad decodes all pixels during EndInit, so the image stays usable after the
                ' Using block disposes the stream.
                _bi.CacheOption = BitmapCacheOption.OnLoad
                _bi.StreamSource = ms
                _bi.EndInit()
                ' Freezing makes the bitmap immutable and usable from other threads.
                _bi.Freeze()
            End Using
            bitmap.Source = _bi
            bitmap.Margin = New Thickness(2, 5, 0, 0)
            'Center the image if it is narrower than PrintPreviewViewModel.DOCUMENT_WIDTH
            If bitmap.Source.Width < 672 Then
                ' Horizontal margin only, so just the sides are offset. Example: an image 474 wide
                ' gives (674 - 474) / 2 = 100 on each side.
                stack.Margin = New Thickness(((PrintPreviewViewModel.DOCUMENT_WIDTH - bitmap.Source.Width) / 2), 0, ((PrintPreviewViewModel.DOCUMENT_WIDTH - bitmap.Source.Width) / 2), 0)
            End If
            stack.Children.Add(bitmap)
            myPage.Children.Add(stack)

            myPage.UseLayoutRounding = True

            ' Forces measure and arrange so the page is laid out before it is added to the
            ' document.
            myPage.UpdateLayout()

            Dim pageContent As New PageContent()
            ' PageContent takes its FixedPage through IAddChild.
            CType(pageContent, System.Windows.Markup.IAddChild).AddChild(myPage)
            myFixedDoc.Pages.Add(pageContent)
            Me.CurrentDocument = myFixedDoc
        End Sub
    End Class
End Namespace
