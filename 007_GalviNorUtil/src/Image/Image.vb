Imports System.Drawing
Imports System.Drawing.Imaging

Namespace Image
Public Module Image

    ''' <summary>
    ''' Add a color filter to the given image
    ''' </summary>
    ''' <param name="Original">Image to apply the color filter to.</param>
    Public Function AddColorFilter(Original As Bitmap, ColorFilter As Color, Optional Alpha As Single = 255) As Drawing.Image
        Dim objColorMatrix As ColorMatrix
        Dim R, G, B As Single

        'Convert the separate colors.
        R = CType(ColorFilter.R, Single)
        G = CType(ColorFilter.G, Single)
        B = CType(ColorFilter.B, Single)

        'Convert colors to a range of [0..1] and retrieve the color matrix to apply.
        R /= 255
        G /= 255
        B /= 255
        Alpha /= 255
        ' A diagonal matrix only scales channels. The last row is the translation, which is zero
        ' here, so no channel is offset.
        objColorMatrix = New ColorMatrix(New Single()() {New Single() {R, 0, 0, 0, 0},
                                                       New Single() {0, G, 0, 0, 0},
                                                       New Single() {0, 0, B, 0, 0},
                                                       New Single() {0, 0, 0, Alpha, 0},
                                                       New Single() {0, 0, 0, 0, 1}})

        'Draw the background with the given color matrix.
        Return ApplyColorMatrix(Original, objColorMatrix)
    End Function

    ''' <summary>
    ''' Returns the given image with all it's colors transformed in gray scale.
    ''' </summary>
    ''' <param name="Original">Image to transform in gray scale</param>
    ''' <returns>Returns the given image with all it's colors transformed in gray scale.</returns>
    ''' <remarks></remarks>
    Public Function ToGrayScale(Original As Bitmap) As Bitmap
        Dim objColorMatrix As ColorMatrix

        'Retrieve gray scale transformation color matrix.
        objColorMatrix = New ColorMatrix(New Single()() {New Single() {0.3, 0.3, 0.3, 0, 0},
                                                             New Single() {0.59, 0.59, 0.59, 0, 0},
                                                             New Single() {0.11, 0.11, 0.11, 0, 0},
                                                             New Single() {0, 0, 0, 1, 0},
                                                             New Single() {0, 0, 0, 0, 1}})
        Return ApplyColorMatrix(Original, objColorMatrix)
    End Function

    ''' <summary>
    ''' Set the gien image alpha value.
    ''' </summary>
    ''' <param name="Original">Image to set the alpha value for.</param>
    ''' <param name="Alpha">Alpha value to apply to the given image.</param>
    ''' <returns>Return the given image with the alpha newly set.</returns>
    ''' <remarks>Return the given image Original with the alpha newly set.</remarks>
    Public Function SetImageTransparency(Original As Drawing.Image, Alpha As Single) As Drawing.Image
        Dim objColorMatrix As ColorMatrix

        'Retrieve image modified alpha value color matrix.
        Alpha /= 255
        objColorMatrix = New ColorMatrix(New Single()() {New Single() {1, 0, 0, 0, 0},
                                          New Single() {0, 1, 0, 0, 0},
                                          New Single() {0, 0, 1, 0, 0},
                                          New Single() {0, 0, 0, Alpha, 0},
                                          New Single() {0, 0, 0, 0, 1}})
        Return ApplyColorMatrix(Original, objColorMatrix)
    End Function

    ''' <summary>
    ''' Apply a color Matrix on a given image
    ''' </summary>
    ''' <param name="Original">Original image to draw with the color matrix enforce on it.</param>
    ''' <param name="ColorMatrix">Color matrix to be enforce on the original image.</param>
    ''' <returns>Return a newly modified image.</returns>
    ''' <remarks></remarks>
    Public Function ApplyColorMatrix(Original As Drawing.Image, ColorMatrix As ColorMatrix) As Drawing.Image
        Dim objImage As Drawing.Image
        Dim objBitmap As Bitmap
        Dim objGraphic As Graphics
        Dim objImageAttributes As ImageAttributes

        ' Nothing in gives Nothing out.
        If Original Is Nothing Then Return Nothing

        ' The result is a new bitmap of the same pixel size. Original is not modified, and the
        ' caller owns the returned image.
        objBitmap = New Bitmap(Original.Width, Original.Height)
        objGraphic = Graphics.FromImage(objBitmap)
        objImageAttributes = New ImageAttributes()
        Try
            objImageAttributes.SetColorMatrix(ColorMatrix)
            objGraphic.DrawImage(Original, New Rectangle(0, 0, Original.Width, Original.Height) _
                                           , 0, 0, Original.Width, Original.Height, GraphicsUnit.Pixel, objImageAttributes)
        Finally
            objImageAttributes.Dispose()
            objGraphic.Dispose()
        End Try
        objImage = objBitmap

        Return objImage
    End Function

End Module
End Namespace
