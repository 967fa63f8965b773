' A GoXam node that serves as a link's label node (IsLinkLabel), with category "ExchangerNode" and
' an ExchangerConnector as its data. Besides the base XML content, it saves its SubGraphKey as an
' attribute in MakeXElement and reads it back as a Guid in LoadFromXElement.
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Model
Imports System.Windows
Imports System.Windows.Controls
Imports System.Xml.Linq


Namespace HeatExchange.PinchII.GoXam
Public Class ExchangerNode
    Inherits Node

    Private _IsUpdating As Boolean = False

    Public Sub New()
        Category = "ExchangerNode"
        IsLinkLabel = True
    End Sub

    Public Sub New(ByVal data As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ExchangerConnector)
        MyBase.New(data)

        Category = "ExchangerNode"
        IsLinkLabel = True
    End Sub

    ''' <summary>
    ''' Clone goes through this constructor, so a copy keeps the ExchangerNode type.
    ''' </summary>
    Protected Sub New(ByVal copy As ExchangerNode)
        MyBase.New(copy)
    End Sub

    Public Overrides Function Clone() As Object
        Return New ExchangerNode(Me)
    End Function

    Protected Overrides Sub UpdateDataProperties()
        MyBase.UpdateDataProperties()
        Dim o = TryCast(Me.Data, GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ExchangerConnector)
        If o Is Nothing Then Return

    End Sub


    Protected Overrides Sub UpdateNodeProperties()
        MyBase.UpdateNodeProperties()
        Dim o = TryCast(Me.Data, GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ExchangerConnector)
        If o Is Nothing Then Return
    End Sub

    Public Overrides Function MakeXElement(ByVal n As XName) As XElement
        Dim e = MyBase.MakeXElement(n)
        e.SetAttributeValue("SubGraphKey", SubGraphKey)
        Return e
    End Function

    Public Overrides Sub LoadFromXElement(ByVal e As XElement)
        MyBase.LoadFromXElement(e)
        ' The element must carry a SubGraphKey attribute holding a Guid. Converting a missing
        ' attribute to a non-nullable Guid throws.
        SubGraphKey = CType(e.Attribute("SubGraphKey"), Guid)
    End Sub

End Class
End Namespace
