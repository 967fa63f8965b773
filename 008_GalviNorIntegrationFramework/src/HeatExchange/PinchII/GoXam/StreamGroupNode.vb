' Node part for a stream group, always tagged with Category StreamGroupNode and made a subgraph so
' other nodes can belong to it. Its XML form adds a SubCategory naming the effluent or process
' group type, and loading reads Key and IsSubGraph back before the base load.
Option Explicit On
Option Strict On
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Layout
Imports Northwoods.GoXam.Model
Imports System.Xml.Linq

Namespace HeatExchange.PinchII.GoXam
    Public Class StreamGroupNode(Of T)
        Inherits Node

#Region "Constructors"

        Public Sub New()

            MyBase.Category = "StreamGroupNode"
            MyBase.IsSubGraph = True
        End Sub
        Public Sub New(ByVal data As T)
            ' The data is boxed and cast to IConnector, so a T that does not implement it throws
            ' InvalidCastException at runtime.
            MyBase.New(CType(CObj(data), GalviNor.Integration.Framework.HeatExchange.PinchII.Model.IConnector))
            MyBase.Category = "StreamGroupNode"
            MyBase.IsSubGraph = True
        End Sub

        Protected Sub New(ByVal copy As StreamGroupNode(Of T))
            MyBase.New(copy)

        End Sub

#End Region

#Region "Methods"

        Public Overrides Function Clone() As Object
            Return New StreamGroupNode(Of T)(Me)
        End Function

        Public Overrides Function MakeXElement(ByVal n As XName) As XElement

            Dim e As XElement

            e = MyBase.MakeXElement(n)

            ' Data of any other type gets no SubCategory attribute.
            If TypeOf (Me.Data) Is EffluentStreamGroup Then

                e.SetAttributeValue(XName.Get("SubCategory"), "EffluentStreamGroup")

            ElseIf TypeOf (Me.Data) Is ProcessStreamGroup Then

                e.SetAttributeValue(XName.Get("SubCategory"), "ProcessStreamGroup")

            End If

            Return e
        End Function

        Public Overrides Sub LoadFromXElement(ByVal e As XElement)

            ' The explicit XAttribute conversions throw if the Key or IsSubGraph attribute is
            ' missing.
            Me.Key = CType(e.Attribute(XName.Get("Key")), System.Guid)
            Me.IsSubGraph = CType(e.Attribute(XName.Get("IsSubGraph")), Boolean)
            MyBase.LoadFromXElement(e)
        End Sub

#End Region

    End Class

End Namespace
