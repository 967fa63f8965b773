' A dragging tool that shows a thin red horizontal line while dragging, snapped to the top or
' bottom edge of the stream group node the pointer is over. It also keeps dragged stream groups at
' their current X, so they move only vertically. The line is a node created and added to the
' diagram's PartsModel on activation and removed on deactivation. While the AddingTool is armed,
' the line is not moved.
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Model
Imports Northwoods.GoXam.Tool
Imports Northwoods.GoXam.Layout
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.Linq
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model




Namespace HeatExchange.PinchII.GoXam
Public Class VerticalInsertionDraggingTool
    Inherits DraggingTool

    Public Sub New()
    End Sub

    Protected Property InsertionCursor As Northwoods.GoXam.Node

    ''' <summary>
    ''' The line runs from X -1000 to X 1000 at Y 0, so it is a 2000-unit horizontal marker. Setting
    ''' the node's Position moves it to the snapped height.
    ''' </summary>
    Protected Function CreateInsertionCursor() As Northwoods.GoXam.Node
        Dim insertLine = New Northwoods.GoXam.Node()
        Try
            insertLine.Id = "InsertionCursor"
            insertLine.LayerName = "Tool"

            Dim cursorLine As New Line()
            cursorLine.Stroke = New SolidColorBrush(Colors.Red)
            cursorLine.StrokeThickness = 1
            cursorLine.X1 = -1000
            cursorLine.Y1 = 0
            cursorLine.X2 = 1000
            cursorLine.Y2 = 0

            insertLine.Content = cursorLine
        Catch ex As Exception
            Throw
        End Try

        Return insertLine
    End Function

    Public Overrides Sub DoActivate()
        InsertionCursor = CreateInsertionCursor()
        Diagram.PartsModel.AddNode(InsertionCursor)
        MyBase.DoActivate()
    End Sub

    Public Overrides Sub DoDeactivate()
        Diagram.PartsModel.RemoveNode(InsertionCursor)
        InsertionCursor = Nothing
        MyBase.DoDeactivate()
    End Sub


    ''' <summary>
    ''' Checks each visible, data-bound stream group node that is not itself being moved or copied.
    ''' A pointer in the upper half of the group's bounds snaps the line to its top edge, and one in
    ''' the lower half snaps it to the bottom edge; the search then stops. Example: bounds Y=100,
    ''' Height=40. Pointer Y=110 gives a line at 100, and pointer Y=130 gives a line at 140.
    ''' </summary>
    Protected Overrides Sub DragOver(ByVal pt As Point, ByVal moving As Boolean, ByVal copying As Boolean)
        Try

            If InsertionCursor IsNot Nothing And DirectCast(Diagram, CustomDiagram).AddingTool.CanAddItem = False Then
                Dim minY As Double = Double.MaxValue
                Dim maxY As Double = Double.MinValue

                For Each currentnode In Me.Diagram.Nodes
                    'the tool is draged by the StreamGroup
                    Dim groupData = TryCast(currentnode.Data, StreamGroupNode(Of PinchII.Model.StreamGroup))

                    If groupData Is Nothing Then
                        Continue For
                    End If

                    If currentnode.IsVisible = False OrElse currentnode.IsBoundToData = False Then
                        Continue For
                    End If

                    If moving AndAlso DraggedParts IsNot Nothing AndAlso DraggedParts.ContainsKey(CType(currentnode, Part)) Then
                        Continue For
                    End If

                    If copying AndAlso CopiedParts IsNot Nothing AndAlso CopiedParts.ContainsKey(CType(currentnode, Part)) Then
                        Continue For
                    End If

                    Dim bounds As Rect = currentnode.Bounds

                    minY = Math.Min(minY, bounds.Y)
                    maxY = Math.Max(maxY, bounds.Y + bounds.Height)

                    If bounds.Y <= pt.Y And pt.Y <= bounds.Y + bounds.Height / 2 Then
                        InsertionCursor.Position = New Point(pt.X, bounds.Y)

                        Exit For
                    ElseIf bounds.Y + bounds.Height / 2 <= pt.Y And pt.Y <= bounds.Y + bounds.Height Then

                        InsertionCursor.Position = New Point(pt.X, bounds.Y + bounds.Height)

                        Exit For
                    End If

                    ' Checked after each group: a pointer above the running minimum top, or below
                    ' the running maximum bottom, snaps the line to that extreme. A later group
                    ' containing the pointer still overrides this.
                    If pt.Y <= minY And minY < Double.MaxValue Then

                        InsertionCursor.Position = New Point(pt.X, minY)

                    ElseIf pt.Y >= maxY And maxY > Double.MinValue Then

                        InsertionCursor.Position = New Point(pt.X, maxY)
                    End If
                Next
            End If

            MyBase.DragOver(pt, moving, copying)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Protected Overrides Sub DropOnto(ByVal pt As Point)
        MyBase.DropOnto(pt)
    End Sub

    ''' <summary>
    ''' Stream group nodes keep their current X, so dragging them moves them only up or down. Other
    ''' nodes use the base computation unchanged.
    ''' </summary>
    Protected Overrides Function ComputeMove(ByVal n As Northwoods.GoXam.Node, ByVal newloc As System.Windows.Point, ByVal draggedparts As System.Collections.Generic.Dictionary(Of Part, Tool.DraggingTool.Info)) As System.Windows.Point
        If TypeOf n.Data Is StreamGroupNode(Of PinchII.Model.StreamGroup) Then

            newloc.X = n.Location.X
        End If
        Return MyBase.ComputeMove(n, newloc, draggedparts)
    End Function

End Class
End Namespace
