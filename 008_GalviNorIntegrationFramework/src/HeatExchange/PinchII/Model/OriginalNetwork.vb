' Marks a design network as the original one and gives it XML support. The IXmlSerializable
' members are private and forward to protected overloads. Those pass this type's name to the base
' reader and call the base writer, so element layout is handled by the base.
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Xml

Namespace HeatExchange.PinchII.Model
    Public Class OriginalNetwork
        Inherits ADesignNetwork
        Implements System.Xml.Serialization.IXmlSerializable

        Public Sub New()
            MyBase.New()
            ' Only this constructor sets the equipment type. The copy constructors leave it to
            ' whatever the base copy carries over.
            EquipmentType = BaseEquipmentType.ORIGINAL_NETWORK
        End Sub

        Protected Sub New(ByVal copy As OriginalNetwork)
            MyBase.New(copy)
        End Sub

        ''' <summary>
        ''' Builds an original network from any design network, including other subclasses.
        ''' </summary>
        Public Sub New(ByVal copy As ADesignNetwork)
            MyBase.New(copy)
        End Sub

        Public Overrides Function Clone() As Object
            Return New OriginalNetwork(Me)
        End Function

        Private Function GetSchema() As System.Xml.Schema.XmlSchema Implements System.Xml.Serialization.IXmlSerializable.GetSchema
            Return Nothing
        End Function

        Protected Overloads Sub ReadXml(ByVal reader As System.Xml.XmlReader)
            ' The type name "OriginalNetwork" is passed as the second argument to the base reader.
            MyBase.ReadXml(reader, GetType(OriginalNetwork).Name)
        End Sub

        Private Sub IXmlSerializable_ReadXml(ByVal reader As System.Xml.XmlReader) Implements System.Xml.Serialization.IXmlSerializable.ReadXml
            ' The explicit interface member calls the overload above, because the public
            ' IXmlSerializable entry point is private.
            ReadXml(reader)
        End Sub

        Protected Overloads Sub WriteXml(ByVal writer As XmlWriter)
            MyBase.WriteXml(writer)
        End Sub

        Private Sub IXmlSerializable_WriteXml(ByVal writer As System.Xml.XmlWriter) Implements System.Xml.Serialization.IXmlSerializable.WriteXml
            WriteXml(writer)
        End Sub

        Public Sub OnNetworkItemsCollectionChanged(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)

        End Sub
    End Class
End Namespace
