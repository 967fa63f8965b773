' Lays out the pinch diagram in two stages on top of GoXam's LayoutManager: a diagram-level layout
' over stream group nodes and exchanger links, then each group's own layout over its member nodes
' and stream links. PerformReLayout repeats both stages. The PerformLayout override refreshes
' links and then nodes after the base pass. Link labels and adornments are kept out of every
' layout.
Option Explicit On
Option Strict On
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports Northwoods.GoXam
Imports System.Runtime.InteropServices
Imports Northwoods.GoXam.Model
Imports Northwoods.GoXam.Layout
Imports System.Collections.Generic


Namespace HeatExchange.PinchII.GoXam
    Public Class CustomLayoutManager
        Inherits Northwoods.GoXam.LayoutManager

#Region "Constructors"

#Region "Public"


        Public Sub New()


            MyBase.Animated = False
        End Sub

#End Region

#End Region

#Region "Methods"

#Region "Public"

        ''' <summary>
        ''' Runs eleven passes, layoutPass 0 through 10 inclusive, each doing the vertical stage and
        ''' then the per-group stage; the counter only counts passes.
        ''' </summary>
        Public Sub PerformReLayout()

            Dim layoutPass As Integer = 0
            For layoutPass = 0 To 10

                Me.PerformVerticalLayout()
                Me.PerformTreeLayout()
            Next

        End Sub


#End Region
#Region "Protected"


        'Control the positions of the links
        Protected Overrides Sub PerformLayout()

            ' Positions come from the base pass; the loops below then invalidate and re-measure
            ' every link before every node.
            MyBase.PerformLayout()

            'The link have to be updated only after that the nodes positions are calculated
            Dim link As Northwoods.GoXam.Link
            For Each link In Me.Diagram.Links

                link.InvalidateRelationships()
                link.InvalidateMeasure()
                link.UpdateLayout()
            Next


            Dim node As Northwoods.GoXam.Node
            For Each node In Me.Diagram.Nodes

                node.InvalidateRelationships()
                node.InvalidateMeasure()
                node.UpdateLayout()
            Next

        End Sub

        ''' <summary>
        ''' Only nodes whose Data is a StreamGroupNode(Of StreamGroup) and links whose Data is an
        ''' ExchangerLink go to the diagram Layout, so member nodes and stream links are left to the
        ''' group layouts.
        ''' </summary>
        Private Sub PerformVerticalLayout()

            Dim streamGroupNodes As New List(Of Northwoods.GoXam.Node)
            Dim linkBetweenGroups As New List(Of Northwoods.GoXam.Link)

            Dim node As Northwoods.GoXam.Node
            For Each node In Me.Diagram.Nodes

                If TypeOf node.Data Is StreamGroupNode(Of StreamGroup) Then

                    streamGroupNodes.Add(node)

                End If

            Next
            Dim link As Northwoods.GoXam.Link
            For Each link In Me.Diagram.Links

                If TypeOf link.Data Is ExchangerLink Then
                    linkBetweenGroups.Add(link)
                End If
            Next

            Me.Diagram.Layout.DoLayout(streamGroupNodes, linkBetweenGroups)

        End Sub


        ''' <summary>
        ''' The group themselves since they are collapsable have to be fixed with a tree layout
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub PerformTreeLayout()

            ' Each Group whose data is a StreamGroupNode(Of StreamGroup) runs its own Layout over
            ' the parts matching its Key, so groups are arranged one by one; other nodes are
            ' skipped.
            Dim node As Northwoods.GoXam.Node
            For Each node In Me.Diagram.Nodes

                Dim group As Northwoods.GoXam.Group = TryCast(node, Northwoods.GoXam.Group)
                If group Is Nothing Then
                    Continue For
                End If
                Dim fromNodeData As StreamGroupNode(Of StreamGroup) = TryCast(group.Data, StreamGroupNode(Of StreamGroup))
                If fromNodeData Is Nothing Then
                    Continue For
                End If
                group.Layout.DoLayout(GetGroupNodes(fromNodeData.Key), GetGroupLinks(fromNodeData.Key))

            Next

        End Sub

        ''' <summary>
        ''' Matches nodes whose Data is a Node with SubGraphKey equal to groupId; an id that no node
        ''' carries gives an empty list.
        ''' </summary>
        Private Function GetGroupNodes(ByVal groupId As Guid) As IEnumerable(Of Northwoods.GoXam.Node)


            Dim nodes As New List(Of Northwoods.GoXam.Node)
            Dim node As Northwoods.GoXam.Node
            For Each node In Me.Diagram.Nodes

                Dim fromNodeData As Node = TryCast(node.Data, Node)
                If fromNodeData Is Nothing Then
                    Continue For
                End If

                If fromNodeData.SubGraphKey = groupId Then
                    nodes.Add(node)
                End If


            Next
            Return nodes
        End Function

        ''' <summary>
        ''' A link counts only if its Data is a StreamLink whose own Data is a Model.Stream with
        ''' StreamGroupId equal to groupId; a failed cast at either step skips the link.
        ''' </summary>
        Private Function GetGroupLinks(ByVal groupId As Guid) As IEnumerable(Of Northwoods.GoXam.Link)


            Dim links As New List(Of Northwoods.GoXam.Link)
            Dim link As Northwoods.GoXam.Link
            For Each link In Me.Diagram.Links

                Dim streamLink As StreamLink = TryCast(link.Data, StreamLink)

                If streamLink Is Nothing Then
                    Continue For
                End If


                Dim s As Model.Stream = TryCast(streamLink.Data, Model.Stream)

                If s Is Nothing Then
                    Continue For
                End If


                If s.StreamGroupId = groupId Then
                    links.Add(link)
                End If
            Next

            Return links
        End Function

        ''' <summary>
        ''' Keeps link labels that are attached to a link, and Adornment nodes, out of any layout; a
        ''' missing part or layout gives False, and all else defers to the base rule.
        ''' </summary>
        Public Overloads Overrides Function CanLayoutPart(ByVal p As Northwoods.GoXam.Part, ByVal lay As Northwoods.GoXam.Layout.IDiagramLayout) As Boolean
            If p Is Nothing Or lay Is Nothing Then
                Return False
            End If
            Dim node As Northwoods.GoXam.Node = TryCast(p, Northwoods.GoXam.Node)
            If Not node Is Nothing Then
                If node.IsLinkLabel And Not node.LabeledLink Is Nothing Then
                    Return False
                End If
                If TypeOf node Is Northwoods.GoXam.Adornment Then
                    Return False
                End If
            End If
            Return MyBase.CanLayoutPart(p, lay)
        End Function

        ''' <summary>
        ''' Public wrapper for the protected PerformLayout: one base pass plus the refresh, without
        ''' PerformReLayout's repeated stages.
        ''' </summary>
        Public Sub Relayout()
            PerformLayout()

        End Sub


#End Region

#End Region
    End Class


End Namespace
