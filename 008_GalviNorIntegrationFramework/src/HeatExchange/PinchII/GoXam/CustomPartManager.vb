' Subclasses PartManager, but the constructor and every override only forward to the base GoXam
' implementation, so adding and removing nodes and links and deleting parts behave exactly as in
' the base part manager.
Option Explicit On
Option Strict On
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Model


Namespace HeatExchange.PinchII.GoXam
    Public Class CustomPartManager
        Inherits Northwoods.GoXam.PartManager


        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides Sub OnNodeAdded(ByVal node As Northwoods.GoXam.Node)
            MyBase.OnNodeAdded(node)
        End Sub

        Protected Overrides Sub OnLinkAdded(ByVal link As Northwoods.GoXam.Link)
            MyBase.OnLinkAdded(link)
        End Sub

        Protected Overrides Sub OnLinkRemoved(ByVal link As Northwoods.GoXam.Link, ByVal layer As Northwoods.GoXam.LinkLayer)
            ' here 'link' is being removed from 'linkLayer'
            ' Note: link.Diagram == nothing at this point!
            MyBase.OnLinkRemoved(link, layer)
        End Sub


        Public Overrides Sub DeleteParts(ByVal coll As System.Collections.Generic.IEnumerable(Of Northwoods.GoXam.Part))
            MyBase.DeleteParts(coll)
        End Sub

        ''' <summary>
        ''' Node removal receives the NodeLayer the node leaves, matching the LinkLayer parameter of
        ''' OnLinkRemoved.
        ''' </summary>
        Protected Overrides Sub OnNodeRemoved(ByVal node As Northwoods.GoXam.Node, ByVal layer As Northwoods.GoXam.NodeLayer)

            MyBase.OnNodeRemoved(node, layer)

        End Sub
    End Class
End Namespace
