' A splash form that picks its image from the configured default language, sizes itself to that
' image, and paints the image as its whole background.
Imports System.Windows.Forms
Public NotInheritable Class SplashScreen

    Private _mimgSplash As System.Drawing.Image

	Public Sub New()
		Me.InitializeComponent()


		'Define language
		Select Case My.Settings.DefaultLanguage
			Case LanguageResources.LanguageSelection.English
				_mimgSplash = My.Resources.EN_SplashScreen
			Case LanguageResources.LanguageSelection.French
				_mimgSplash = My.Resources.FR_SplashScreen
		End Select

		' Sizing the form to the chosen image lets the background paint at the origin fill it
		' exactly.
		Me.Size = New System.Drawing.Size(_mimgSplash.Width, _mimgSplash.Height)

	End Sub

	Protected Overrides Sub OnPaintBackground(ByVal paintEvent As System.Windows.Forms.PaintEventArgs)
		' The image is copied into a new Bitmap for each paint and disposed right after drawing.
		Using bm As New System.Drawing.Bitmap(Me._mimgSplash)
			paintEvent.Graphics.DrawImage(bm, New System.Drawing.PointF(0, 0))
		End Using
	End Sub
End Class
