' Panel that shows an image at its left and a caption label beside it, with one tooltip over the
' whole control. Text, image and tooltip live in fields, and their setters push them into Label2,
' PictureBox2 and ToolTip1. RefreshControl replays all three and lays out the children on each
' size change. While disabled, the image shown is a grayscale copy passed through
' SetImageTransparency.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Util.Image

Namespace BaseFramework.CustomControl

    Public Class IconLabel

        Inherits System.Windows.Forms.Panel
        Private Const MISC As String = "Misc"

        ''' <summary>
        ''' Read from Name when the instance is built, so renaming the control later does not change
        ''' the caption.
        ''' </summary>
        Private mstrText As String = Me.Name
        Private mobjImage As System.Drawing.Image = Nothing
        ''' <summary>
        ''' Copy shown while disabled; it is owned here and disposed each time a new one is made.
        ''' </summary>
        Private mobjDisabledImage As System.Drawing.Image = Nothing
        Private mstrToolTip As String = ""

        <Description("Texte du label"), Category(MISC)>
        Public Overloads Property Caption() As String
            Get
                Return Me.mstrText
            End Get
            Set(ByVal Value As String)
                Me.mstrText = Value
                Me.Label2.Text = Me.mstrText
            End Set
        End Property

        <Description("Image"), Category(MISC)>
        Public Overloads Property Image() As System.Drawing.Image
            Get
                Return Me.mobjImage
            End Get
            Set(ByVal Value As System.Drawing.Image)
                Me.mobjImage = Value
                Me.PictureBox2.Image = GetIconImage()
                Refresh()
            End Set
        End Property

        <Description("ToolTip"), Category(MISC)>
        Public Overloads Property ToolTip() As String
            Get
                Return Me.mstrToolTip
            End Get
            Set(ByVal Value As String)
                Me.mstrToolTip = Value
                Me.ToolTip1.SetToolTip(Me.Label2, Me.mstrToolTip)
                Me.ToolTip1.SetToolTip(Me.PictureBox2, Me.mstrToolTip)
                Me.ToolTip1.SetToolTip(Me, Me.mstrToolTip)
            End Set
        End Property

        ''' <summary>
        ''' Hides rather than overrides the base property, so the image is only regrayed when
        ''' Enabled is set through an IconLabel reference.
        ''' </summary>
        Public Overloads Property Enabled As Boolean
            Get
                Return MyBase.Enabled
            End Get
            Set(ByVal value As Boolean)
                MyBase.Enabled = value
                Me.PictureBox2.Image = GetIconImage()
                Me.Refresh()
            End Set
        End Property

        Public Overloads Property AutoSize As Boolean
            Get
                Return MyBase.AutoSize
            End Get
            Set(ByVal value As Boolean)
                MyBase.AutoSize = value
                Me.Label2.AutoSize = value
                RefreshControl()
            End Set
        End Property

        Public Sub New()

            ' Cet appel est requis par le concepteur.
            InitializeComponent()

        End Sub

        ''' <summary>
        ''' The fields are set directly, and then RefreshControl sends them through the setters. The
        ''' tooltip starts equal to the caption.
        ''' </summary>
        Public Sub New(Text As String, Image As System.Drawing.Image)
            Me.New()
            Me.mstrText = Text
            Me.mstrToolTip = Me.mstrText
            Me.mobjImage = Image
            RefreshControl()
        End Sub

        Private Function GetIconImage() As System.Drawing.Image
            If Me.Enabled Then
                Return Me.mobjImage
            Else
                ' Each disabled lookup makes a fresh copy, so the previous one is disposed first.
                ' The gray intermediate is disposed by the Using block.
                If Me.mobjDisabledImage IsNot Nothing Then Me.mobjDisabledImage.Dispose()
                Using objGrayImage As System.Drawing.Image = ToGrayScale(Me.mobjImage)
                    Me.mobjDisabledImage = SetImageTransparency(objGrayImage, 150)
                End Using
                Return Me.mobjDisabledImage
            End If
        End Function

        Private Sub RefreshControl() Handles Me.AutoSizeChanged, Me.SizeChanged, Me.Resize
            Caption = mstrText
            Image = mobjImage
            ToolTip = mstrToolTip
            PictureBox2.Location = New Point(0, 0)
            ' The label sits 3 pixels right of the picture; with a 16-pixel-wide picture its X is
            ' 19.
            Label2.Location = New Point(PictureBox2.Width + 3, UtilModule.CalculateCenterPosition(Label2.Size, PictureBox2.Size).Y)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not AutoSize Then
                ' Without AutoSize the label takes the remaining width, for example 200 - 19 = 181
                ' pixels. A MaximumSize height of 0 leaves the height unlimited.
                Label2.Size = New Size(Me.Width - Label2.Location.X, Label2.Height)
                Label2.MaximumSize = New Size(Me.Width - Label2.Location.X, 0)
            End If
        End Sub

        Private Sub IconLabel_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click, Label2.Click
            ' Forwards clicks on the picture or label so Click handlers on the control fire
            ' wherever the user clicks.
            Me.OnClick(e)
        End Sub

    End Class   'IconLabel

End Namespace   'CustomControl
