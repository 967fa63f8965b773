Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.IO.Path
Imports System.Windows.Forms.DataVisualization.Charting

Namespace HeatExchange.PinchII.Model
    Friend Module ImagingExtension

#Region "Constants"

        Private Const EXTENSION_BMP As String = ".bmp"
        Private Const EXTENSION_GIF As String = ".gif"
        Private Const EXTENSION_JPG As String = ".jpg"
        Private Const EXTENSION_JPEG As String = ".jpeg"
        Private Const EXTENSION_PNG As String = ".png"
        Private Const EXTENSION_TIF As String = ".tif"
        Private Const EXTENSION_TIFF As String = ".tiff"

#End Region

        ''' <summary>
        ''' Clipboard.SetImage needs an STA thread. The bitmap takes the chart's full size.
        ''' </summary>
        <Runtime.CompilerServices.Extension>
        Public Sub CopyImageToClipboard(ByVal control As System.Windows.Forms.DataVisualization.Charting.Chart)
            ' Create bitmap from chart
            Using chrtBitmap As New Bitmap(control.Width, control.Height)
            ' Draw chart to bitmap  
            control.DrawToBitmap(chrtBitmap, control.ClientRectangle)
            ' Copy bitmap in Clipboard  
            Clipboard.SetImage(chrtBitmap)
            End Using
        End Sub

        <Runtime.CompilerServices.Extension>
        Public Sub SaveAs(ByVal control As Chart, ByVal filename As String, ByVal format As ImageFormat, Optional Width As Integer = -1, Optional Height As Integer = -1)
            Dim Saved As Boolean = False
            ' When the name is blank or its extension does not fit the format, nothing is written
            ' and no error is raised.
            If ValidateFilePathAndFormat(filename, format) Then
                ' Image Quality
                Dim myEncoder As System.Drawing.Imaging.Encoder
                Dim myEncoderParameter As System.Drawing.Imaging.EncoderParameter
                Dim myEncoderParameters As System.Drawing.Imaging.EncoderParameters
                ' Create a parameter to use.
                myEncoder = System.Drawing.Imaging.Encoder.Quality
                myEncoderParameters = New System.Drawing.Imaging.EncoderParameters(1)
                ' Quality is set to 80 on the 0–100 scale. Encoders that do not use this parameter
                ' may ignore it.
                myEncoderParameter = New System.Drawing.Imaging.EncoderParameter(myEncoder, 80L)
                myEncoderParameters.Param(0) = myEncoderParameter
                Try
                ' Get image format and edit preset
                Dim codecInfo As ImageCodecInfo = Nothing
                ' Formats are compared by their ToString text. Any format other than these five
                ' leaves codecInfo Nothing, so no file is saved.
                Select Case format.ToString()             ' Checks wich format needs to be used for encoding the bitmap  
                    Case ImageFormat.Bmp.ToString()
                        codecInfo = GetEncoder(ImageFormat.Bmp)

                    Case ImageFormat.Jpeg.ToString()
                        codecInfo = GetEncoder(ImageFormat.Jpeg)

                    Case ImageFormat.Png.ToString()
                        codecInfo = GetEncoder(ImageFormat.Png)

                    Case ImageFormat.Gif.ToString()
                        codecInfo = GetEncoder(ImageFormat.Gif)

                    Case ImageFormat.Tiff.ToString()
                        codecInfo = GetEncoder(ImageFormat.Tiff)

                End Select

                'if a format has been found that corresponds to the inserted string
                If codecInfo IsNot Nothing Then
                    'sets width and height to chart control width and height if no width and height has been given by the interface
                    If Width = -1 Then
                        Width = control.Width
                    End If
                    If Height = -1 Then
                        Height = control.Height
                    End If

                    'Sets up the encoding rectangle to the Width and Height given by the function in parameter
                    Dim chartRectangle = New Rectangle(0, 0, Width, Height)

                    'Creates a bitmap to encode
                    Using bmp As Bitmap = New Bitmap(Width, Height)

                    'Draw chart to Bitmap
                    control.DrawToBitmap(bmp, chartRectangle)

                    'Encode the Image to the path of the file
                    bmp.Save(filename, codecInfo, myEncoderParameters)
                    End Using

                End If

                Finally
                    myEncoderParameters.Dispose()
                End Try

            End If
        End Sub

        ''' <summary>
        ''' The extension check is case-insensitive through ToLower. For example, "Chart.PNG" passes
        ''' for Png, and Jpeg accepts .jpg or .jpeg.
        ''' </summary>
        Private Function ValidateFilePathAndFormat(filename As String, format As ImageFormat) As Boolean

            ' Check if file path not empty and extension fit with image format
            If String.IsNullOrWhiteSpace(filename) Then

                Return False
            Else
                Select Case format.ToString()
                    Case ImageFormat.Bmp.ToString()
                        If filename.ToLower().EndsWith(EXTENSION_BMP) Then Return True
                    Case ImageFormat.Gif.ToString()
                        If filename.ToLower().EndsWith(EXTENSION_GIF) Then Return True
                    Case ImageFormat.Jpeg.ToString()
                        If filename.ToLower().EndsWith(EXTENSION_JPG) Or filename.ToLower().EndsWith(EXTENSION_JPEG) Then Return True
                    Case ImageFormat.Png.ToString()
                        If filename.ToLower().EndsWith(EXTENSION_PNG) Then Return True
                    Case ImageFormat.Tiff.ToString()
                        If filename.ToLower().EndsWith(EXTENSION_TIF) Or filename.ToLower().EndsWith(EXTENSION_TIFF) Then Return True
                End Select
            End If
            Return False
        End Function

        Private Function GetEncoder(format As ImageFormat) As ImageCodecInfo

            ' Get image codecs
            Dim codecs As ImageCodecInfo() = ImageCodecInfo.GetImageDecoders()
            ' Compare matching image codec with image format and return ImageCodecInfo image format
            For Each codec As ImageCodecInfo In codecs
                ' Codecs are matched to the format by GUID. When nothing matches, the function
                ' returns Nothing and SaveAs writes no file.
                If codec.FormatID.Equals(format.Guid) Then
                    Return codec
                End If
            Next

            Return Nothing
        End Function
    End Module
End Namespace
