' Holds original, retrofit and targeting networks in one equipment list and maps that list to XML
' as three typed lists. WriteXml groups marrList by runtime type and writes the original, retrofit
' and targeting lists in that fixed order. ReadXml reads them back in the same order, and
' MergeNetworkLists concatenates them into marrList. After a round trip the networks are therefore
' grouped by kind, originals first. Filter and Clone build new Networks instances from this one.
Imports System.Xml
Imports GalviNor.Integration.Framework.BaseFramework
#Region " Imports "
Imports System.Collections.Generic
Imports GalviNor.Util.Collections
#End Region

Namespace HeatExchange.PinchII.Model
''' <summary>
''' Cette classe permet de construire l'instance de réseaux
''' </summary>
Public Class Networks
    Inherits EquipmentList(Of ANetwork)
    Implements ICloneable, Xml.Serialization.IXmlSerializable

#Region " Constants "

    ''' <summary>
    ''' Element names checked by ReadXml. The array names match the default root names that
    ''' XmlSerializer gives List(Of OriginalNetwork), List(Of RetrofitNetwork) and List(Of
    ''' TargetingNetwork), which is what WriteXml writes.
    ''' </summary>
    Private Const PROPERTY_NETWORKS As String = "Networks"
    Private Const PROPERTY_ARRAY_OF_ORIGINAL_NETWORKS As String = "ArrayOfOriginalNetwork"
    Private Const PROPERTY_ARRAY_OF_RETROFIT_NETWORKS As String = "ArrayOfRetrofitNetwork"
    Private Const PROPERTY_ARRAY_OF_TARGETING_NETWORKS As String = "ArrayOfTargetingNetwork"

#End Region

#Region " Constructors "

    Public Sub New()

    End Sub

    Public Sub New(ByVal Other As Networks)
        MyBase.New(Other)
    End Sub

#End Region

#Region " Methods "

    Public Function Clone() As Object Implements ICloneable.Clone
        Return New Networks(Me)
    End Function

    ''' <summary>
    ''' A network for which FilterFunction returns True is left out, and the rest go, in order, into
    ''' a new Networks holding the same instances. With no function, Me itself is returned, not a
    ''' copy.
    ''' </summary>
    Public Function Filter(ByVal FilterFunction As EquipmentList(Of ANetwork).FilterFunction) As Networks
        If FilterFunction Is Nothing Then Return Me

        Dim result As New Networks()

        For Each Network As ANetwork In Me
            'if in filter, don't add to result list
            If FilterFunction(Network) Then Continue For
            result.Add(Network)
        Next

        Return result

    End Function

    ''' <summary>
    ''' Permet la comparaison d'objets clone
    ''' </summary>
    ''' <param name="other">Objet à comparer</param>
    ''' <returns>status de comparaison</returns>
    ''' <remarks></remarks>
    Public Overrides Function Equals(ByVal other As Object) As Boolean
        ' Any other type, Nothing included, is unequal before the base comparison runs.
        If Not TypeOf (other) Is Networks Then
            Return False
        End If

        Return MyBase.Equals(other)
    End Function


    ''' <summary>
    ''' Decides by EquipmentType, not by the .NET type; Nothing gives False.
    ''' </summary>
    Public Shared Function IsTargetingNetwork(ByVal Network As ANetwork) As Boolean
        If Network Is Nothing Then Return False
        If Network.EquipmentType = BaseEquipmentType.TARGETING_NETWORK Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Obtient un schéma Xml
    ''' </summary>
    ''' <returns>Toujours nul</returns>
    ''' <remarks></remarks>
    Public Function GetSchema() As Xml.Schema.XmlSchema Implements Xml.Serialization.IXmlSerializable.GetSchema
        Return Nothing
    End Function


    ''' <summary>
    ''' Lecture de la chaines de réseaux
    ''' </summary>
    ''' <param name="reader">Objet de lecture</param>
    ''' <remarks></remarks>
    Public Sub ReadXml(ByVal reader As System.Xml.XmlReader) Implements Xml.Serialization.IXmlSerializable.ReadXml

        ' Each array is optional, and a missing one leaves its list empty. The arrays must come in
        ' the order WriteXml writes them, since each check looks only at the current node and
        ' Deserialize moves past the array it reads.
        Dim originalnetworks As New List(Of OriginalNetwork)
        Dim retrofitnetworks As New List(Of RetrofitNetwork)
        Dim targetingnetworks As New List(Of TargetingNetwork)

        'Valide si le noeud peut être lue
        If (reader.Name.Equals(PROPERTY_NETWORKS)) Then reader.Read()

        'Lire les réseaux original
        If (reader.Name.Equals(PROPERTY_ARRAY_OF_ORIGINAL_NETWORKS)) Then
            Dim xmlserializer As New Xml.Serialization.XmlSerializer(GetType(List(Of OriginalNetwork)))
            originalnetworks = DirectCast(xmlserializer.Deserialize(reader), List(Of OriginalNetwork))
        End If

        'Lire les réseaux Retrofit
        If (reader.Name.Equals(PROPERTY_ARRAY_OF_RETROFIT_NETWORKS)) Then
            Dim xmlserializer As New Xml.Serialization.XmlSerializer(GetType(List(Of RetrofitNetwork)))
            retrofitnetworks = DirectCast(xmlserializer.Deserialize(reader), List(Of RetrofitNetwork))
        End If

        'Lire les réseaux cible
        If (reader.Name.Equals(PROPERTY_ARRAY_OF_TARGETING_NETWORKS)) Then
            Dim xmlserializer As New Xml.Serialization.XmlSerializer(GetType(List(Of TargetingNetwork)))
            targetingnetworks = DirectCast(xmlserializer.Deserialize(reader), List(Of TargetingNetwork))
        End If

        ' Consumes the closing Networks tag when the reader has stopped on it.
        If (reader.Name.Equals(PROPERTY_NETWORKS)) Then reader.Read()

        'merge les réseaux
        Me.marrList = MergeNetworkLists(originalnetworks, retrofitnetworks, targetingnetworks)

    End Sub

    ''' <summary>
    ''' Ecriture de la chaines de réseaux
    ''' </summary>
    ''' <param name="writer">Objet d'écriture</param>
    ''' <remarks></remarks>
    Public Sub WriteXml(ByVal writer As System.Xml.XmlWriter) Implements Xml.Serialization.IXmlSerializable.WriteXml

        Dim originalnetworks As New List(Of OriginalNetwork)
        Dim retrofitnetworks As New List(Of RetrofitNetwork)
        Dim targetingnetworks As New List(Of TargetingNetwork)

        ' Select Case True takes the first matching type, so a subclass of a listed network type
        ' goes into that type's list. Any other kind throws before anything is written.
        For Each network As BaseEquipment In Me.marrList
            Select Case True
                Case TypeOf network Is OriginalNetwork
                    originalnetworks.Add(DirectCast(network, OriginalNetwork))
                Case TypeOf network Is RetrofitNetwork
                    retrofitnetworks.Add(DirectCast(network, RetrofitNetwork))
                Case TypeOf network Is TargetingNetwork
                    targetingnetworks.Add(DirectCast(network, TargetingNetwork))
                Case Else
                    Throw New InvalidOperationException("New type of network detected in Networks serialization, please add it before it can be serialized,")
            End Select
        Next

        'Ecrire les réseaux original
        Dim xmlserializer As New Xml.Serialization.XmlSerializer(GetType(List(Of OriginalNetwork)))
        xmlserializer.Serialize(writer, originalnetworks)

        'Ecrire les réseaux Retrofit
        xmlserializer = New Xml.Serialization.XmlSerializer(GetType(List(Of RetrofitNetwork)))
        xmlserializer.Serialize(writer, retrofitnetworks)

        'Ecrire les réseaux cible
        xmlserializer = New Xml.Serialization.XmlSerializer(GetType(List(Of TargetingNetwork)))
        xmlserializer.Serialize(writer, targetingnetworks)

    End Sub

    ''' <summary>
    ''' Concatenates the lists in argument order and skips Nothing lists; the argument order in
    ''' ReadXml fixes the order of marrList.
    ''' </summary>
    Private Shared Function MergeNetworkLists(ByVal ParamArray SplitList As IEnumerable(Of ANetwork)()) As List(Of BaseEquipment)
        Dim MergeList As New List(Of BaseEquipment)

        For Each SubList As IEnumerable(Of ANetwork) In SplitList
            If SubList Is Nothing Then Continue For
            For Each item As ANetwork In SubList
                MergeList.Add(item)
            Next
        Next

        Return MergeList
    End Function


#End Region

End Class
End Namespace
