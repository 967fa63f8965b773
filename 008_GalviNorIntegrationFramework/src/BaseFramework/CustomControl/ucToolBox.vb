' Shows a set of named items as ribbon-style buttons inside FlowLayoutPanel1 and raises ItemClick
' with the name of the clicked button. Each appearance property setter and the Items setter call
' RefreshControl. RefreshControl disposes every button, rebuilds one button per dictionary entry,
' and then gives all buttons one shared width. The mboolIsLoading flag stops a second rebuild from
' starting while one is in progress, and Refresh obeys the same flag. Changes made to the
' dictionary returned by Items only appear after the next rebuild.
Imports System.ComponentModel
Imports RibbonStyle
Imports GalviNor.Integration.Framework.BaseFramework
Namespace BaseFramework.CustomControl
Public Class ucToolBox
#Region "Properties"

    ''' <summary>
    ''' The argument is the button's Text, which RefreshControl sets to the item's dictionary key,
    ''' so handlers receive the key.
    ''' </summary>
    Public Event ItemClick(ByVal Name As String)
    Public Overrides Property BackColor() As Color
        Get
            Return mobjBackColor
        End Get
        Set(ByVal value As Color)
            mobjBackColor = value
            RefreshControl()
        End Set
    End Property

    ''' <summary>
    ''' Holds one entry's image and enabled state; RefreshControl copies both onto the button it
    ''' builds for that entry.
    ''' </summary>
    Public Class ToolBoxItem
        Private mobjImage As Image
        Private mboolEnabled As Boolean

        Public Property Image() As Image
            Get
                ' A disabled item returns a new grayscale, semi-transparent copy on every read;
                ' the stored image is never changed, so enabling the item again restores the
                ' original.
                If mboolEnabled Then
                    Return mobjImage
                Else
                    ' The cast needs the stored image to be a Bitmap.
                    Dim clImg As Image = GalviNor.Util.Image.Image.ToGrayScale(CType(mobjImage, Bitmap))
                    Return GalviNor.Util.Image.Image.SetImageTransparency(clImg, 100)
                End If
            End Get
            Set(ByVal value As Image)
                mobjImage = value
            End Set
        End Property
        Public Property Enabled() As Boolean
            Get
                Return mboolEnabled
            End Get
            Set(ByVal value As Boolean)
                mboolEnabled = value
            End Set
        End Property

        ''' <summary>
        ''' Items are enabled unless the caller passes False.
        ''' </summary>
        Public Sub New(ByVal Image As Image, Optional Enabled As Boolean = True)
            mobjImage = Image
            mboolEnabled = Enabled
        End Sub

    End Class

    Public Delegate Sub DisposeCallback(ctrl As IDisposable)

    ''' <summary>
    ''' Groups the appearance and size properties under one category in the designer's property
    ''' grid.
    ''' </summary>
    Private Const MISC As String = "Misc"

    Private mboolDisposed As Boolean
    Private mobjBackColor As Color
    Private mobjColorBase As Color
    Private mobjColorBaseStroke As Color
    Private mobjColorOn As Color
    Private mobjColorOnStroke As Color
    Private mobjColorPress As Color
    Private mobjColorPressStroke As Color
    Private mobjForeColor As Color

    ''' <summary>
    ''' Keys double as button captions and as the ItemClick argument; buttons are laid out in the
    ''' order the dictionary enumerates its keys.
    ''' </summary>
    Private marrItems As Dictionary(Of String, ToolBoxItem)
    Private mintImageSize As Size
    Private mintItemMinSize As Size
    Private mintItemMaxSize As Size
    ''' <summary>
    ''' Re-entrancy guard: True while RefreshControl is rebuilding the buttons, and it also makes
    ''' Refresh do nothing.
    ''' </summary>
    Private mboolIsLoading As Boolean = False

    <Description("Couleur de base"), Category(MISC)> Public Property ColorBase() As Color
        Get
            Return mobjColorBase
        End Get
        Set(ByVal value As Color)
            mobjColorBase = value
            RefreshControl()
        End Set
    End Property
    <Description("Couleur de base de la bordure"), Category(MISC)> Public Property ColorBaseStroke() As Color
        Get
            Return mobjColorBaseStroke
        End Get
        Set(ByVal value As Color)
            mobjColorBaseStroke = value
            RefreshControl()
        End Set
    End Property
    <Description("Couleur lors du survol de la souris"), Category(MISC)> Public Property ColorOn() As Color
        Get
            Return mobjColorOn
        End Get
        Set(ByVal value As Color)
            mobjColorOn = value
            RefreshControl()
        End Set
    End Property
    <Description("Couleur de la bordure lors du survol de la souris"), Category(MISC)> Public Property ColorOnStroke() As Color
        Get
            Return mobjColorOnStroke
        End Get
        Set(ByVal value As Color)
            mobjColorOnStroke = value
            RefreshControl()
        End Set
    End Property
    <Description("Couleur lors d'un clique sur le bouton"), Category(MISC)> Public Property ColorPress() As Color
        Get
            Return mobjColorPress
        End Get
        Set(ByVal value As Color)
            mobjColorPress = value
            RefreshControl()
        End Set
    End Property
    <Description("Couleur de la bordure lors d'un clique sur le bouton"), Category(MISC)> Public Property ColorPressStroke() As Color
        Get
            Return mobjColorPressStroke
        End Get
        Set(ByVal value As Color)
            mobjColorPressStroke = value
            RefreshControl()
        End Set
    End Property

    <Description("Dimension de l'image"), Category(MISC)> Public Property ImageSize() As Size
        Get
            Return mintImageSize
        End Get
        Set(ByVal value As Size)
            mintImageSize = value
            RefreshControl()
        End Set
    End Property
    <Description("Dimension maximum des items"), Category(MISC)> Public Property ItemMaxSize() As Size
        Get
            Return mintItemMaxSize
        End Get
        Set(ByVal value As Size)
            mintItemMaxSize = value
            RefreshControl()
        End Set
    End Property
    <Description("Dimension minimum des items"), Category(MISC)> Public Property ItemMinSize() As Size
        Get
            Return mintItemMinSize
        End Get
        Set(ByVal value As Size)
            mintItemMinSize = value
            RefreshControl()
        End Set
    End Property
    ''' <summary>
    ''' Returns the live dictionary rather than a copy; adding or removing entries through it
    ''' rebuilds nothing until Refresh, a property setter or RenameItem runs.
    ''' </summary>
    Public Property Items() As Dictionary(Of String, ToolBoxItem)
        Get
            Return marrItems
        End Get
        Set(ByVal value As Dictionary(Of String, ToolBoxItem))
            marrItems = value
            RefreshControl()
        End Set
    End Property
#End Region

#Region "Form and Subs"

    ''' <summary>
    ''' Sets every default before the first RefreshControl call, so the initial build uses these
    ''' colors and sizes; the theme only decides the text color of enabled buttons.
    ''' </summary>
    Public Sub New(ByVal ColorTheme As GalviNor.Util.Form.ColorThemeType)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mboolDisposed = False
        mobjBackColor = Color.White

        mobjColorBase = Color.Transparent
        mobjColorBaseStroke = Color.Transparent
        mobjColorOn = Color.FromArgb(CInt(CByte(255)), CInt(CByte(214)), CInt(CByte(78)))
        mobjColorOnStroke = Color.FromArgb(CInt(CByte(196)), CInt(CByte(177)), CInt(CByte(118)))
        mobjColorPress = Color.FromArgb(CInt(CByte(255)), CInt(CByte(128)), CInt(CByte(0)))
        mobjColorPressStroke = Color.FromArgb(CInt(CByte(128)), CInt(CByte(64)), CInt(CByte(0)))

        marrItems = New Dictionary(Of String, ToolBoxItem)
        mintImageSize = New Size(24, 24)
        mintItemMinSize = New Size(72, 32)
        ' A maximum width of 0 leaves width unbounded, so with the 72x32 minimum each button is 32
        ' high and at least 72 wide.
        mintItemMaxSize = New Size(0, 32)
        mobjForeColor = GalviNor.Util.Form.ColorTheme.TreeView_ForeColor(ColorTheme)

        AddHandler Invalidated, Sub() RefreshControl()
        RefreshControl()
    End Sub

    Private Sub DisposeCB(ctrl As IDisposable)
        ctrl.Dispose()
    End Sub

    Public Overloads Sub Dispose()
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Overloads Sub Finalize()
        Dispose(False)
        MyBase.Finalize()
    End Sub

    ''' <summary>
    ''' Rebuilds the buttons before the base repaint, so the repaint shows current items; during a
    ''' rebuild the call does nothing.
    ''' </summary>
    Public Overrides Sub Refresh()
        If Not mboolIsLoading Then
            RefreshControl()
            MyBase.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The guard is checked and set before any work, so a rebuild triggered by a nested call
    ''' returns at once instead of recursing.
    ''' </summary>
    Private Sub RefreshControl()
        If mboolIsLoading Then
            Exit Sub
        Else
            mboolIsLoading = True
        End If

        FlowLayoutPanel1.BackColor = mobjBackColor

        ' Disposing a child also removes it from the panel's Controls, so the loop runs from the
        ' last index down to keep the remaining indexes valid; Clear then empties whatever is
        ' left.
        For i As Integer = FlowLayoutPanel1.Controls.Count - 1 To 0 Step -1
            Dim ctrl As Control = FlowLayoutPanel1.Controls(i)
            If TypeOf ctrl Is IDisposable Then
                ctrl.Dispose()
            End If
        Next
        FlowLayoutPanel1.Controls.Clear()
        Dim intMaxWidth As Integer = 0
        For Each ky As String In marrItems.Keys

            Dim Butten As New RibbonStyle.RibbonMenuButton
            Butten.Text = ky
            Butten.Title = ""
            Butten.Enabled = marrItems(ky).Enabled
            ' For a disabled item this read already returns the grayed image.
            Butten.Image = marrItems(ky).Image
            If Not Butten.Enabled Then
                Butten.ForeColor = System.Drawing.SystemColors.ButtonShadow
            Else
                Butten.ForeColor = mobjForeColor
            End If
            Butten.ImageLocation = RibbonStyle.RibbonMenuButton.e_imagelocation.Left
            ' AutoSize stays on while the button is added, so the button measures itself to its
            ' text and image; that width feeds intMaxWidth.
            Butten.AutoSize = True
            Butten.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
            Butten.MinimumSize = mintItemMinSize
            Butten.MaximumSize = mintItemMaxSize
            Butten.MaxImageSize = New Point(mintImageSize.Width, mintImageSize.Height)
            Butten.SplitButton = RibbonStyle.RibbonMenuButton.e_splitbutton.none
            Butten.SplitDistance = 0
            Butten.ColorBase = mobjColorBase
            Butten.ColorBaseStroke = mobjColorBaseStroke
            Butten.ColorOn = mobjColorOn
            Butten.ColorOnStroke = mobjColorOnStroke
            Butten.ColorPress = mobjColorPress
            Butten.ColorPressStroke = mobjColorPressStroke
            Butten.ImageOffset = 4
            Butten.Margin = New Padding(0)

            AddHandler Butten.Click, AddressOf Item_Click
            Try
                FlowLayoutPanel1.Controls.Add(Butten)
            Finally
                ' Tracks the widest auto-sized button, which the second pass uses to equalize
                ' widths.
                If Butten.Width > intMaxWidth Then intMaxWidth = Butten.Width
            End Try
        Next

        ' Second pass: auto-sizing is switched off and each button gets the widest width plus 25.
        ' For example, widths 80, 110 and 95 all become 135, giving an evenly aligned column.
        For Each ctrl As Control In FlowLayoutPanel1.Controls
            If TypeOf ctrl Is RibbonMenuButton Then
                CType(ctrl, RibbonMenuButton).AutoSize = False
                ctrl.Width = intMaxWidth + 25
            End If
        Next

        mboolIsLoading = False
    End Sub

#End Region

#Region "Methods"

    Public Sub RenameItem(OldName As String, NewName As String)
        ' An unknown OldName is ignored. If NewName already exists, Add throws and OldName is
        ' kept.
        If Not marrItems.ContainsKey(OldName) Then Exit Sub
        ' The item object itself is moved, so its image and enabled state carry over to the new
        ' key.
        Dim selItem As ToolBoxItem = marrItems(OldName)
        marrItems.Remove(OldName)
        Try
            marrItems.Add(NewName, selItem)
        Catch
            ' Puts the item back under its old key before rethrowing, so a failed rename leaves
            ' the dictionary as it was and skips the rebuild.
            marrItems.Add(OldName, selItem)
            Throw
        End Try
        ' Rebuilds so the button caption, and therefore the name ItemClick reports, becomes
        ' NewName.
        RefreshControl()
    End Sub

#End Region

    Protected Overrides Sub OnInvalidated(e As System.Windows.Forms.InvalidateEventArgs)
    End Sub

    ''' <summary>
    ''' Attached to every button RefreshControl creates; any other sender type is ignored.
    ''' </summary>
    Private Sub Item_Click(sender As Object, e As EventArgs)
        If Not TypeOf sender Is RibbonMenuButton Then Exit Sub
        RaiseEvent ItemClick(CType(sender, RibbonMenuButton).Text)
    End Sub

End Class
End Namespace
