Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace BaseFramework
''' <summary>
''' représente une liste de groupe de courants thermique
''' </summary>
<Serializable(), XmlInclude(GetType(StreamGroup))> Public Class GroupList
    Inherits BaseList(Of StreamGroup)

    Public Overrides Function Equals(other As Object) As Boolean

        ' Only another GroupList can be equal. Nothing fails this test too, since TypeOf Nothing
        ' Is GroupList is False.
        If Not TypeOf other Is GroupList Then Return False
        If other Is Nothing Then Return False

        Return MyBase.Equals(other)
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copie par reference
    ''' </summary>
    ''' <param name="Copie">list à copier par reference</param>
    Public Sub New(ByVal Copie As GroupList)
        MyBase.New()

        ' A null source gives an empty list. Items are shared, not cloned, and null entries keep
        ' their positions.
        If Copie Is Nothing Then Return

        For Each item As StreamGroup In Copie
            If item IsNot Nothing Then
                Me.AddT(item)
            Else
                Add(Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ajoute les items d'une liste à cette liste par référence.
    ''' </summary>
    ''' <param name="List"></param>
    Public Overloads Sub AddRange(ByVal List As GroupList)
        ' A null list is ignored. Null items inside it are still added.
        If List Is Nothing Then Return

        For Each item As StreamGroup In List
            Add(item)
        Next
    End Sub

    Public Overloads Function Contains(ByVal Name As String) As Boolean
        For Each Group As StreamGroup In Me.marrList
            If Group IsNot Nothing Then
                ' Each non-null group is expected to have a Name, because Equals is called on it.
                ' The comparison is case-sensitive.
                If Group.Name.Equals(Name) Then Return True
            End If
        Next

        Return False
    End Function
    ''' <summary>
    ''' Find a stream based on its name
    ''' </summary>
    ''' <param name="Name">The name of the stream</param>
    ''' <returns>A reference to the stream or null f the stream is not found</returns>
    Public Overloads Function Find(ByVal Name As String) As StreamGroup
        ' When names repeat, the first group in list order is returned.
        For Each Group As StreamGroup In Me.marrList
            If Group IsNot Nothing Then
                If Group.Name.Equals(Name) Then Return Group
            End If
        Next

        Return Nothing
    End Function
    ''' <summary>
    ''' Returns -1 when no group has that name.
    ''' </summary>
    Public Overloads Function IndexOf(ByVal Name As String) As Integer
        For i As Integer = 0 To Me.marrList.Count - 1
            If Me.marrList(i) IsNot Nothing Then
                If Me.marrList(i).Name.Equals(Name) Then Return i
            End If
        Next

        Return -1
    End Function
End Class


End Namespace
