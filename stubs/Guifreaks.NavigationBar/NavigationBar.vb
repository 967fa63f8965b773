' Stand-in for the Guifreaks.NavigationBar library (not served by any registry): a navigation pane of bands,
' each with a client area, and collapsible groups, built on plain WinForms panels and buttons.
Imports System.ComponentModel

Public Enum NaviLayoutStyle
    Office2003Blue
    SimpleLayout
    OfficeXPLayout
    OutlookXPLayout
    NavigationPaneLayout
    NavigationBarLayout
End Enum

''' <summary>The pane: a caption, the active band's client area, and one button a band at the bottom.</summary>
Public Class NaviBar
    Inherits Panel
    Implements ISupportInitialize

    Private ReadOnly mlblCaption As New Label With {.Dock = DockStyle.Top, .Height = 24, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleLeft, .BackColor = SystemColors.ActiveCaption, .ForeColor = SystemColors.ActiveCaptionText}
    Private ReadOnly mpnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoSize = True}
    Private mobjActiveBand As NaviBand
    Private mintVisibleLargeButtons As Integer

    Public Event ActiveBandChanged As EventHandler

    Public Sub New()
        Bands = New NaviBandCollection(Me)
        Controls.Add(mpnlButtons)
        Controls.Add(mlblCaption)
    End Sub

    Public Sub New(ByVal container As IContainer)
        Me.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

    Public ReadOnly Property Bands As NaviBandCollection
    ''' <summary>
    ''' LayoutStyle is only stored and nothing here reads it, so the pane looks the same in every
    ''' style, whereas Guifreaks draws the pane in the chosen Office or Outlook look.
    ''' </summary>
    Public Property LayoutStyle As NaviLayoutStyle
    Public Property ShowCollapseButton As Boolean
    Public Property ShowMinimizeButton As Boolean
    Public Property ShowMoreOptionsButton As Boolean

    Public Property ActiveBand As NaviBand
        Get
            Return mobjActiveBand
        End Get
        Set(value As NaviBand)
            If value Is mobjActiveBand Then Return
            mobjActiveBand = value
            For Each band As NaviBand In Bands
                band.Visible = band Is value
            Next
            mlblCaption.Text = If(value Is Nothing, String.Empty, value.Text)
            If value IsNot Nothing Then value.BringToFront()
            RaiseEvent ActiveBandChanged(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>How many bands show their button at the bottom of the pane.</summary>
    Public Property VisibleLargeButtons As Integer
        Get
            Return mintVisibleLargeButtons
        End Get
        Set(value As Integer)
            mintVisibleLargeButtons = Math.Max(0, value)
            RefreshButtons()
        End Set
    End Property

    Public Sub RemoveBand(ByVal band As NaviBand)
        Bands.Remove(band)
    End Sub

    Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        Dim band As NaviBand = TryCast(e.Control, NaviBand)
        If band IsNot Nothing AndAlso Not Bands.Contains(band) Then Bands.Add(band)
    End Sub

    Friend Sub OnBandAdded(ByVal band As NaviBand)
        band.Dock = DockStyle.Fill
        band.Visible = False
        If Not Controls.Contains(band) Then Controls.Add(band)
        band.BringToFront()
        mintVisibleLargeButtons = Bands.Count
        RefreshButtons()
        If mobjActiveBand Is Nothing Then ActiveBand = band
    End Sub

    Friend Sub OnBandRemoved(ByVal band As NaviBand)
        Controls.Remove(band)
        If band Is mobjActiveBand Then ActiveBand = If(Bands.Count > 0, Bands(0), Nothing)
        mintVisibleLargeButtons = Math.Min(mintVisibleLargeButtons, Bands.Count)
        RefreshButtons()
    End Sub

    Friend Sub RefreshButtons()
        mpnlButtons.Controls.Clear()
        For i As Integer = 0 To Math.Min(mintVisibleLargeButtons, Bands.Count) - 1
            Dim band As NaviBand = Bands(i)
            Dim button As New Button With {.Text = band.Text, .Image = band.SmallImage, .ImageAlign = ContentAlignment.MiddleLeft, .TextImageRelation = TextImageRelation.ImageBeforeText, .TextAlign = ContentAlignment.MiddleLeft, .Width = Math.Max(Width - 6, 60), .Height = 28, .FlatStyle = FlatStyle.Flat}
            AddHandler button.Click, Sub() ActiveBand = band
            mpnlButtons.Controls.Add(button)
        Next
    End Sub

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        For Each button As Control In mpnlButtons.Controls
            button.Width = Math.Max(Width - 6, 60)
        Next
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class

Public Class NaviBandCollection
    Inherits Collections.ObjectModel.Collection(Of NaviBand)

    Private ReadOnly mobjOwner As NaviBar

    Friend Sub New(ByVal owner As NaviBar)
        mobjOwner = owner
    End Sub

    Protected Overrides Sub InsertItem(index As Integer, item As NaviBand)
        MyBase.InsertItem(index, item)
        mobjOwner.OnBandAdded(item)
    End Sub

    Protected Overrides Sub RemoveItem(index As Integer)
        Dim band As NaviBand = Me(index)
        MyBase.RemoveItem(index)
        mobjOwner.OnBandRemoved(band)
    End Sub

    Protected Overrides Sub ClearItems()
        Dim bands As New List(Of NaviBand)(Me)
        MyBase.ClearItems()
        For Each band As NaviBand In bands
            mobjOwner.OnBandRemoved(band)
        Next
    End Sub
End Class

''' <summary>One band of the pane; its controls go in its ClientArea.</summary>
Public Class NaviBand
    Inherits Panel

    Public Sub New()
        ClientArea = New NaviBandClientArea With {.Dock = DockStyle.Fill}
        Controls.Add(ClientArea)
    End Sub

    Public Sub New(ByVal container As IContainer)
        Me.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

    Public ReadOnly Property ClientArea As NaviBandClientArea
    Public Property LargeImage As Image
    Public Property SmallImage As Image
    Public Property LayoutStyle As NaviLayoutStyle
End Class

Public Class NaviBandClientArea
    Inherits Panel
End Class

''' <summary>A group with a caption header; a click on the header expands or collapses it.</summary>
Public Class NaviGroup
    Inherits Panel

    Private ReadOnly mlblHeader As New Label With {.Dock = DockStyle.Top, .Height = 22, .TextAlign = ContentAlignment.MiddleLeft, .BackColor = SystemColors.ControlDark, .ForeColor = SystemColors.ControlLightLight}
    Private mboolExpanded As Boolean = True

    Public Event HeaderMouseClick As MouseEventHandler

    Public Sub New()
        Controls.Add(mlblHeader)
        AddHandler mlblHeader.MouseClick, AddressOf Header_MouseClick
    End Sub

    Public Property Caption As String
        Get
            Return mlblHeader.Text
        End Get
        Set(value As String)
            mlblHeader.Text = value
        End Set
    End Property

    Public Property LayoutStyle As NaviLayoutStyle
    Public Property ExpandedHeight As Integer

    Public Property Expanded As Boolean
        Get
            Return mboolExpanded
        End Get
        Set(value As Boolean)
            mboolExpanded = value
            Height = If(value, Math.Max(ExpandedHeight, mlblHeader.Height), mlblHeader.Height)
        End Set
    End Property

    Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        mlblHeader.SendToBack()
    End Sub

    Private Sub Header_MouseClick(sender As Object, e As MouseEventArgs)
        Expanded = Not mboolExpanded
        RaiseEvent HeaderMouseClick(Me, e)
    End Sub
End Class
