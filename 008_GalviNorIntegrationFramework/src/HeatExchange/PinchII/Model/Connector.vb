' Abstract base for network connectors. It adds a connector-only equality check and a fixed
' ToString text, and it returns no XML schema. It requires each subclass to supply its own XML
' reading and writing, so the XML element layout is defined per connector type.
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Xml.Schema
Imports System.Xml
Imports System.Xml.Serialization

Namespace HeatExchange.PinchII.Model
    Public MustInherit Class Connector
        Inherits BaseEquipment
        Implements IConnector, IXmlSerializable

        Protected Sub New()

        End Sub

        Protected Sub New(ByVal copy As Connector)
            MyBase.New(copy)
        End Sub

        ''' <summary>
        ''' Rejects anything that is not a Connector before deferring to base equality, so a
        ''' connector never equals other equipment with the same base state.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            Dim otherConnector As Connector = TryCast(other, Connector)
            If otherConnector Is Nothing Then
                Return False
            End If
            Return MyBase.Equals(other)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return MyBase.GetHashCode()
        End Function

        Public Overrides Function ToString() As String
            Return "Connector"
        End Function

        ''' <summary>
        ''' Returns Nothing, which IXmlSerializable accepts when no schema is published.
        ''' </summary>
        Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
            Return Nothing
        End Function

        Public MustOverride Sub ReadXml(ByVal reader As XmlReader) Implements IXmlSerializable.ReadXml

        Public MustOverride Sub WriteXml(ByVal writer As XmlWriter) Implements IXmlSerializable.WriteXml
    End Class
End Namespace
