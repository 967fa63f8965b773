' Stores equipment as BaseEquipment in the inherited marrList and exposes it as T, casting through
' Object in each direction so that T needs no constraint. Besides plain list operations, it finds,
' renames and replaces items by name, filters and prunes with a FilterFunction, and sorts in
' place. Synchronized wraps the list in a SyncList, which locks on whatever SyncRoot returns. By
' default that is the list itself, so every wrapper over one list shares one lock.
Imports System.Collections.Generic
Imports System.ComponentModel

Namespace BaseFramework
''' <summary>
''' Typed view over a list of BaseEquipment. Each public member forwards to the base and casts the
''' result to T. The private IList_ members send IList(Of T) and ISyncList(Of T) calls to
''' these public overloads.
''' </summary>
<CLSCompliant(True)> Public MustInherit Class EquipmentList(Of T)
    Inherits BaseIEquipmentList(Of BaseEquipment)
    Implements IList(Of T), ISyncList(Of T)

    Public Overloads ReadOnly Property Count() As Integer Implements ICollection(Of T).Count
        Get
            Return MyBase.Count
        End Get
    End Property

    Default Public Overloads Property Item(ByVal index As Integer) As T Implements IList(Of T).Item
        Get
            ' Throws InvalidCastException if the stored element isn't a T.
            Return CType(CObj(MyBase.Item(index)), T)
        End Get
        Set(ByVal Value As T)
            MyBase.Item(index) = CType(CObj(Value), BaseEquipment)
        End Set
    End Property

    Public Overloads ReadOnly Property IsReadOnly() As Boolean Implements ICollection(Of T).IsReadOnly
        Get
            Return MyBase.IsReadOnly
        End Get
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copies references, not the equipment objects. Nothing entries are kept so positions match
    ''' the source, and a Nothing list gives an empty one.
    ''' </summary>
    Public Sub New(ByVal list As EquipmentList(Of T))
        MyBase.New()

        If list Is Nothing Then Return

        For Each item As T In list
            If item IsNot Nothing Then
                Add(item)
            Else
                MyBase.Add(Nothing)
            End If
        Next
    End Sub


    Public Overloads Sub Add(ByVal item As T)
        MyBase.Add(item)
    End Sub
    Private Overloads Sub IList_Add(ByVal item As T) Implements IList(Of T).Add, ISyncList(Of T).Add
        Add(item)
    End Sub

    Public Overloads Sub Clear()
        MyBase.Clear()
    End Sub
    Private Overloads Sub IList_Clear() Implements IList(Of T).Clear, ISyncList(Of T).Clear
        Clear()
    End Sub


    <Obsolete()> _
    Public Overloads Sub CopyTo(ByVal array() As T, ByVal arrayIndex As Integer) Implements IList(Of T).CopyTo
    End Sub

    Public Overloads Sub Insert(ByVal index As Integer, ByVal item As T)
        MyBase.Insert(index, item)
    End Sub

    Private Overloads Sub IList_Insert(ByVal index As Integer, ByVal item As T) Implements IList(Of T).Insert, ISyncList(Of T).Insert
        Insert(index, item)
    End Sub

    Public Overloads Sub RemoveAt(ByVal index As Integer)
        MyBase.RemoveAt(index)
    End Sub

    Private Overloads Sub IList_RemoveAt(ByVal index As Integer) Implements IList(Of T).RemoveAt, ISyncList(Of T).RemoveAt
        RemoveAt(index)
    End Sub


    Public Overloads Function Contains(ByVal Name As String) As Boolean
        Return MyBase.Contains(Name)
    End Function


    Public Overloads Function Contains(ByVal item As T) As Boolean
        Return MyBase.Contains(item)
    End Function

    Private Overloads Function IList_Contains(ByVal item As T) As Boolean Implements IList(Of T).Contains, ISyncList(Of T).Contains
        Return Contains(item)
    End Function


    Public Overloads Function Remove(ByVal item As T) As Boolean
        Return MyBase.Remove(item)
    End Function

    Private Overloads Function IList_Remove(ByVal item As T) As Boolean Implements IList(Of T).Remove, ISyncList(Of T).Remove
        Return Remove(item)
    End Function


    ''' <summary>
    ''' Unsynchronized sequence.
    ''' </summary>
    ''' <returns>An iterator over the collection. This iterator is thread-unsafe</returns>
    ''' <remarks>It's recommended to use the generic parameter of the data structure to give the iterator a type info</remarks>
    Public Overloads Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
        ' The enumerator runs over a copy of the element references, so adding or removing items
        ' during a For Each doesn't change what that loop visits.
        Dim collection As New List(Of Object)

        For i As Integer = 0 To Me.marrList.Count - 1
            collection.Add(Me.marrList(i))
        Next

        Return New BaseEnumerator(Of T)(collection)
    End Function

    Public Overloads Function IndexOf(ByVal item As T) As Integer
        Return MyBase.IndexOf(item)
    End Function
    Private Overloads Function IList_IndexOf(ByVal item As T) As Integer Implements IList(Of T).IndexOf, ISyncList(Of T).IndexOf
        Return IndexOf(item)
    End Function
    Public Overloads Function IndexOf(ByVal Name As String) As Integer
        Return MyBase.IndexOf(Name)
    End Function
    ''' <summary>
    ''' Find the item with the given Name
    ''' </summary>
    ''' <param name="Name">The Value to find</param>
    ''' <returns>By default(T) if the elements Name is null</returns>
    Public Overloads Function Find(ByVal Name As String) As T
        ' Returns Nothing, the default of T, when no item has the name.
        Dim index As Integer = MyBase.IndexOf(Name)
        If index = -1 Then
            Return Nothing
        Else
            Return CType(Me.Item(index), T)
        End If
    End Function

    Public Overloads Sub Rename(ByVal OldName As String, ByVal NewName As String)
        Dim index As Integer = IndexOf(OldName)

        ' Does nothing when OldName isn't found or when its slot holds Nothing.
        If index = -1 Then Return
        If Me.marrList(index) Is Nothing Then Return

        Me.marrList(index).Name = NewName
    End Sub

    ''' <summary>
    ''' When func is Nothing, returns this list itself rather than a copy, so changes made through
    ''' the result change this list. Otherwise it builds a new list of the references for which func
    ''' returns True, skipping Nothing items.
    ''' </summary>
    Public Function Filter(ByVal func As FilterFunction) As IList(Of T)
        If func Is Nothing Then Return Me

        Dim List As IList(Of T) = New List(Of T)

        For Each item As T In Me
            If item IsNot Nothing Then
                If func(item) Then List.Add(item)
            End If
        Next

        Return List
    End Function

    Public Sub CleanUp(ByVal func As FilterFunction)
        If func Is Nothing Then Exit Sub

        ' Walks backward so RemoveAt never shifts an item that hasn't been visited yet. For
        ' example, with [A, B, C] and B removed at i = 1, A is still at index 0 for the next step.
        ' Unlike Filter, Nothing items are passed to func, so func must accept Nothing.
        For i As Integer = Me.marrList.Count - 1 To 0 Step -1
            If func(Me.Item(i)) Then Me.marrList.RemoveAt(i)
        Next
    End Sub

    Public Overloads Sub Replace(ByVal Name As String, ByVal NewItem As T)
        Dim index As Integer = IndexOf(Name)

        ' An unknown name throws IndexOutOfRangeException with a localized message. A found item
        ' is replaced in place and keeps its position.
        If index <= -1 Then
            Throw New IndexOutOfRangeException(LanguageResources.ResourcesUtil.GetString("MSG_DEVICE_NAME_NOT_ON_LIST"))
        End If

        Me.Item(index) = NewItem
    End Sub

    ''' <summary>
    ''' Returning True keeps an item in Filter but removes it in CleanUp.
    ''' </summary>
    Public Delegate Function FilterFunction(ByVal Value As T) As Boolean

    ''' <summary>
    ''' SyncList locks on the object this returns.
    ''' </summary>
    Public Overridable Function SyncRoot() As EquipmentList(Of T)
        Return Me
    End Function

    Public Overridable ReadOnly Property IsSynchronized() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Function Synchronized() As SyncList(Of T)
        Return Synchronized(Me)
    End Function

    ''' <summary>
    ''' Each call makes a new wrapper, but all wrappers over the same list lock the same SyncRoot,
    ''' so they block each other.
    ''' </summary>
    Public Shared Function Synchronized(ByVal list As EquipmentList(Of T)) As SyncList(Of T)
        Return New SyncList(Of T)(list)
    End Function

    Public Sub AddRange(ByVal Equipments As EquipmentList(Of T))
        ' Appends straight to marrList, bypassing the Add overloads.
        marrList.AddRange(Equipments)
    End Sub

    Public Overloads Function Contains(ByVal itemId As Guid) As Boolean
        Return MyBase.Contains(itemId)
    End Function

    ''' <summary>
    ''' Starts from marrList's own hash code and XORs in each non-null item's hash. Item order
    ''' doesn't affect the result, and two items with equal hash codes cancel each other out.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Dim Code As Integer = marrList.GetHashCode

        For Each Item As BaseEquipment In marrList
            If Item IsNot Nothing Then Code = Code Xor Item.GetHashCode
        Next

        Return Code
    End Function

    Public Overloads Sub Sort(ByVal Comparer As IComparer(Of BaseEquipment))
        marrList.Sort(Comparer)
    End Sub

    ''' <summary>
    ''' Sorts in place with BaseEquipmentNameComparer.
    ''' </summary>
    Public Overloads Sub Sort()
        Sort(New BaseEquipmentNameComparer())
    End Sub
End Class
End Namespace
