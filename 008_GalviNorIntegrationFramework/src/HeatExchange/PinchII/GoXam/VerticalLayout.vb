' Custom diagram layout that stacks the visible stream-group nodes in a single left-aligned
' column, keeping their current top-to-bottom order and leaving a 20-unit gap between them.
' DoLayout first gives unplaced group nodes an origin position, then sorts all nodes by vertical
' location and places the group nodes one below another. ReLayout separately shifts every
' non-group node one unit to the right.
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Layout
Imports Northwoods.GoXam.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace HeatExchange.PinchII.GoXam

    Public Class VerticalLayout
        Inherits DiagramLayout

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Only nodes whose data is a StreamGroupNode of StreamGroup are placed; other nodes and
        ''' the links are left where they are.
        ''' </summary>
        Public Overrides Sub DoLayout(nodes As System.Collections.Generic.IEnumerable(Of Northwoods.GoXam.Node), links As System.Collections.Generic.IEnumerable(Of Northwoods.GoXam.Link))
            Dim maxWidth As Double = [Double].MinValue

            Dim numVerts As Integer = nodes.Count()
            Dim numEdges As Integer = links.Count()

            For Each currentNode As Northwoods.GoXam.Node In nodes
                Dim group As StreamGroupNode(Of Model.StreamGroup) = TryCast(currentNode.Data, StreamGroupNode(Of Model.StreamGroup))

                If Not (group Is Nothing) Then

                    If Not currentNode.Visible Then
                        Continue For
                    End If

                    Dim cv As New CircularVertex()
                    cv.Node = currentNode

                    If (currentNode.Bounds.Width > maxWidth) Then
                        maxWidth = currentNode.Bounds.Width
                    End If

                    Dim nodeLocation As System.Windows.Point = currentNode.Position
                    ' A node that has never been placed reports NaN coordinates, so it is moved to
                    ' the origin to give it a real position before the next pass sorts by
                    ' Location.Y.
                    If Double.IsNaN(nodeLocation.X) Then
                        currentNode.Move(New System.Windows.Point(0, 0), False)
                    End If
                End If
            Next

            Dim y As Double = 0

            ' Ordering by the current Y keeps the existing vertical sequence, so repeated layouts
            ' do not reshuffle the groups.
            For Each currentNode As Northwoods.GoXam.Node In nodes.OrderBy(Function(ByVal item As Northwoods.GoXam.Node) item.Location.Y)

                Dim group As StreamGroupNode(Of Model.StreamGroup) = TryCast(currentNode.Data, StreamGroupNode(Of Model.StreamGroup))

                If Not (group Is Nothing) Then

                    If (Not currentNode.Visible) Or (Not currentNode.IsBoundToData) Then
                        Continue For
                    End If

                    Try
                        ' Any exception from the move is swallowed, and y still advances by this
                        ' node's height.
                        currentNode.Move(New System.Windows.Point(0, y), False)

                    Catch
                    End Try


                    Dim bounds As System.Windows.Rect = currentNode.Bounds

                    ' With heights 40 and 60, the nodes land at y = 0 and y = 60, and a third node
                    ' would land at y = 140.
                    y += (bounds.Height + 20)

                End If
            Next
        End Sub

        ''' <summary>
        ''' Does nothing unless both collections are non-null; the links themselves are never used.
        ''' </summary>
        Public Sub ReLayout(nodes As System.Collections.Generic.IEnumerable(Of Northwoods.GoXam.Node), links As System.Collections.Generic.IEnumerable(Of Northwoods.GoXam.Link))
            If (nodes Is Nothing) Or links Is Nothing Then
                Return
            End If

            For Each currentNode As Northwoods.GoXam.Node In nodes

                Dim group As StreamGroupNode(Of Model.StreamGroup) = TryCast(currentNode.Data, StreamGroupNode(Of Model.StreamGroup))

                If group Is Nothing Then
                    ' Keeps the Y coordinate and adds exactly one unit to X for each non-group
                    ' node.
                    currentNode.Move(New System.Windows.Point(currentNode.Position.X + 1, currentNode.Position.Y), False)
                Else
                    Continue For

                End If

            Next
        End Sub

    End Class

End Namespace
