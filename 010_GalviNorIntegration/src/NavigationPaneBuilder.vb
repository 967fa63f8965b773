' Builds navigation-bar tabs from lists of controls and keeps the bottom-most group in each tab
' stretched to fill the space left below it. CreateGroupBox wraps a control in a collapsible
' group. CreateNavigationPaneTab docks those groups into a new band and wires group header clicks
' and client-area resizing to ResizeLastGroupBox, which climbs from the group or client area up to
' the band before resizing.
Imports System.Windows.Forms
Imports Guifreaks.NavigationBar
Public Module NavigationPaneBuilder
    Public Sub CreateNavigationPaneTab(ByRef Navigationpane As NaviBar, ByVal TabName As String, ByVal SmallImage As Image, ByVal LargeImage As Image, ByVal InnerControls As List(Of Control))
        If Navigationpane IsNot Nothing Then
            Dim tmpTab As NaviBand = New NaviBand
            tmpTab.Text = TabName
            tmpTab.LargeImage = LargeImage
            tmpTab.SmallImage = SmallImage
            Navigationpane.Bands.Add(tmpTab)
            ' Iterating backwards adds the first list item last; WinForms docks from the end of
            ' the control collection first, so the items appear top to bottom in list order.
            For i As Integer = InnerControls.Count - 1 To 0 Step -1
                tmpTab.ClientArea.Controls.Add(InnerControls.Item(i))
                InnerControls.Item(i).Dock = DockStyle.Top
                If TypeOf InnerControls.Item(i) Is NaviGroup Then
                    AddHandler CType(InnerControls.Item(i), NaviGroup).HeaderMouseClick, AddressOf ResizeLastGroupBox
                End If
            Next
            ' Resizing the pane re-runs the stretch so the last group keeps reaching the bottom
            ' edge.
            AddHandler tmpTab.ClientArea.SizeChanged, AddressOf ResizeLastGroupBox
        End If
    End Sub
    Public Function CreateGroupBox(ByVal Name As String, ByRef InnerControl As Control, ByVal Size As System.Drawing.Size) As NaviGroup
        Dim tmpNaviBar As New NaviGroup
        tmpNaviBar.Caption = Name
        If InnerControl IsNot Nothing Then InnerControl.Dock = System.Windows.Forms.DockStyle.Fill
        tmpNaviBar.LayoutStyle = CType(4, NaviLayoutStyle)
        If Not InnerControl Is Nothing Then tmpNaviBar.Controls.Add(InnerControl)
        tmpNaviBar.Size = Size
        tmpNaviBar.ExpandedHeight = Size.Height
        Return tmpNaviBar
    End Function
    Private Sub ResizeLastGroupBox(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TypeOf sender Is NaviBand Then
            ResizeLastGroupBox(CType(sender, NaviBand))
        ElseIf TypeOf sender Is NaviGroup Then
            ' A group added by CreateNavigationPaneTab has the band's client area as its parent,
            ' so this re-enters the handler and takes the next branch up to the band.
            ResizeLastGroupBox(CType(sender, NaviGroup).Parent, System.EventArgs.Empty)
        ElseIf TypeOf sender Is NaviBandClientArea Then
            ResizeLastGroupBox(CType(sender, NaviBandClientArea).Parent, System.EventArgs.Empty)
        End If
    End Sub
    ''' <summary>
    ''' Picks the control whose Bottom is largest and grows or shrinks it so it ends at the client
    ''' area's height; e.g. area height 400, bottom 300 and height 100 gives height 200. An empty
    ''' area, other control types and collapsed groups are left alone.
    ''' </summary>
    Private Sub ResizeLastGroupBox(ByRef Tab As NaviBand)
        Dim stopAtGroupBox As Control = Nothing
        For Each tmpcontrol As Control In Tab.ClientArea.Controls
            If stopAtGroupBox Is Nothing Then
                stopAtGroupBox = tmpcontrol
            ElseIf tmpcontrol.Bottom > stopAtGroupBox.Bottom Then
                stopAtGroupBox = tmpcontrol
            End If
        Next
        If TypeOf stopAtGroupBox Is NaviGroup Then
            Dim tmpGroupBox As NaviGroup = CType(stopAtGroupBox, NaviGroup)
            If tmpGroupBox.Expanded Then
                tmpGroupBox.Height += Tab.ClientArea.Height - tmpGroupBox.Bottom
            End If
        ElseIf TypeOf stopAtGroupBox Is Panel Then
            stopAtGroupBox.Height += Tab.ClientArea.Height - stopAtGroupBox.Bottom
        End If
    End Sub
End Module
