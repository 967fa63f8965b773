Imports System.Collections.Generic
Imports System.Collections.Specialized
Namespace BaseFramework
''' <summary>
''' This class contains the base functionality BaseElement objects' containers.
''' </summary>
''' <typeparam name="T"></typeparam>
''' <remarks></remarks>
<System.CLSCompliant(True)> _
<System.Xml.Serialization.XmlInclude(GetType(GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList)), _
Xml.Serialization.XmlInclude(GetType(Framework.BaseFramework.GroupList)), _
Xml.Serialization.XmlInclude(GetType(BaseEquipmentList))> _
Public MustInherit Class BaseList(Of T)
    Implements IList(Of T)
    Implements INotifyCollectionChanged

#Region "Declarations"
    ''' <summary>
    ''' Raised only with the Reset action, so listeners must re-read the whole list rather than a
    ''' single change.
    ''' </summary>
    Public Event CollectionChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Implements INotifyCollectionChanged.CollectionChanged

    Public Event ItemAdded(ByVal Item As T)
    ''' <summary>
    ''' Carries no item or index. Raised by Clear, RemoveAt and Remove.
    ''' </summary>
    Public Event ItemRemoved()

    ''' <summary>
    ''' True means keep the item in Filter, but remove it in CleanUp.
    ''' </summary>
    Public Delegate Function FilterFunction(ByVal objT As T) As Boolean


    Protected marrList As List(Of T)
    Protected mintHashCode As Integer = -1

#End Region

#Region " Properties "

    ''' <summary>
    ''' gets the number of items in the list object. will return a one if 
    ''' the object only holds one valid item
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Count() As Integer Implements ICollection(Of T).Count
        Get
            Return marrList.Count
        End Get
    End Property

    ''' <summary>
    ''' allows the indexed access to the collection to read an item
    ''' </summary>
    ''' <value>the index pointer to the item to be accessed</value>
    ''' <returns>The requested item found at the marrList(index) location</returns>
    ''' <remarks>Used when iterating through the collection with for loops
    ''' also is a readwrite object</remarks>
    Default Public Property Item(ByVal index As Integer) As T Implements IList(Of T).Item
        Get
            Return marrList(index)
        End Get
        Set(ByVal value As T)
            ' Replacing an item updates the hash but raises no event.
            marrList.Item(index) = value
            CalculateHashCode()
        End Set
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean Implements ICollection(Of T).IsReadOnly
        Get
            Return False
        End Get
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Base constructor for the object.  It creates an empty List(Of T)
    ''' </summary>
    Public Sub New()
        MyBase.New()
        marrList = New List(Of T)
        mintHashCode = marrList.GetHashCode()
        AddEventsHandlers()
    End Sub
    ''' <summary>
    ''' Initializes and empty List(Of T). add the passed list to itself
    ''' </summary>
    ''' <param name="list">a List object with Base Units loaded into it</param>
    Public Sub New(ByVal list As List(Of T))
        Me.New()
        ' A Nothing list leaves the new container empty.
        If list Is Nothing Then Return
        For Each itm As T In list
            marrList.Add(itm)
        Next
        CalculateHashCode()
    End Sub
#End Region
    Private Sub AddEventsHandlers()
        AddHandler ItemAdded, AddressOf OnItemAdded
        AddHandler ItemRemoved, AddressOf OnItemRemoved
    End Sub

#Region " Custom Collection Functions "

    ''' <summary>
    ''' adds an item to the list
    ''' </summary>
    ''' <param name="item">The T item to be added to the list</param>
    ''' <remarks>this is a safer way to use the list in Derived containers
    ''' this can be used directly to substitute for Add(new object) as 
    ''' long as the list is typed.</remarks>
    Public Sub AddT(ByVal item As T) Implements ICollection(Of T).Add
        ' Add(Object) stores the item, recalculates the hash and raises ItemAdded.
        Me.Add(CType(item, Object))
    End Sub

    ''' <summary>
    ''' adds the given item to the collection
    ''' </summary>
    ''' <param name="Item">the generic object to be added</param>
    Public Sub Add(ByVal Item As Object)
        If Item Is Nothing Then
        End If
        ' CType throws InvalidCastException when Item cannot be converted to T.
        marrList.Add(CType(Item, T))
        CalculateHashCode()
        RaiseEvent ItemAdded(CType(Item, T))
    End Sub

    Public Sub CopyTo(ByVal array() As T, ByVal arrayIndex As Integer) Implements ICollection(Of T).CopyTo
        marrList.CopyTo(array, arrayIndex)
        CalculateHashCode()
    End Sub

    ''' <summary>
    ''' clears the collection and raises the recollect event
    ''' </summary>
    Public Sub Clear() Implements ICollection(Of T).Clear
        ' ItemRemoved is raised once, whatever the count, even when the list was already empty.
        marrList.Clear()
        CalculateHashCode()
        RaiseEvent ItemRemoved()
    End Sub

    ''' <summary>
    ''' Inserts an item to the list at a given position (Index)
    ''' </summary>
    ''' <param name="index"> the location in the list where the item will be placed</param>
    ''' <param name="item"> the  item to be put to given location</param>
    ''' <remarks></remarks>
    Public Sub Insert(ByVal index As Integer, ByVal item As T) Implements IList(Of T).Insert
        If item Is Nothing Then
        End If
        ' The hash is recalculated but neither ItemAdded nor CollectionChanged is raised.
        marrList.Insert(index, item)
        CalculateHashCode()

    End Sub

    ''' <summary>
    ''' Removes the Item at position index. and recalculates collection hash
    ''' </summary>
    ''' <param name="index"> The location of the item to be deleted</param>
    ''' <remarks> should only be used immediately after finding the Item by its Reference
    ''' IndexOf(Item) then RemoveByIndex(IndexOfItem</remarks>
    Public Sub RemoveAt(ByVal index As Integer) Implements IList(Of T).RemoveAt
        ' A negative index is ignored, so RemoveAt(IndexOf(x)) does nothing when x is absent. An
        ' index at or beyond Count still throws ArgumentOutOfRangeException.
        If index > -1 Then
            marrList.RemoveAt(index)
            CalculateHashCode()
            RaiseEvent ItemRemoved()
        End If
    End Sub

    ''' <summary>
    ''' Checks if the collection contains the provided item
    ''' </summary>
    ''' <param name="item">Item to be looked up in the collection</param>
    ''' <returns>true if the object is in the list, False otherwise</returns>
    ''' <remarks>If the collection has an Item of type "B" according to the equals method not only the reference</remarks>
    Public Function Contains(ByVal item As T) As Boolean Implements ICollection(Of T).Contains
        ' Matching uses the default equality comparer for T, that is T's Equals.
        Return marrList.Contains(item)
    End Function

    ''' <summary>
    ''' Removes the provides item from the list and recalculates the Hash Code
    ''' </summary>
    ''' <param name="item"> the item that will be removed from the collection</param>
    ''' <returns>true if the item was removed, False otherwise</returns>
    ''' <remarks></remarks>
    Public Function Remove(ByVal item As T) As Boolean Implements ICollection(Of T).Remove
        ' Only the first match is removed. The result is False when the item is absent, but
        ' ItemRemoved is raised either way.
        Dim blnRemoved As Boolean = marrList.Remove(item)
        CalculateHashCode()
        RaiseEvent ItemRemoved()
        Return blnRemoved
    End Function


    Public Function GetEnumeratorT() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
        ' The enumerator shares marrList rather than copying it, so changes made during a For Each
        ' are seen at once and are not detected as an error.
        Return New BaseEnumerator(Of T)(marrList)
    End Function

    ''' <summary>
    ''' gets the enumerator for the collection to allow for iteration of the elements of the list
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return New BaseEnumerator(Of T)(marrList)
    End Function

    ''' <summary>
    ''' finds the index of a given Items
    ''' </summary>
    ''' <param name="item">the attribute for which the index will be returned</param>
    ''' <returns>The index of the attribute, -1 if Item not Found</returns>
    ''' <remarks></remarks>
    Public Function IndexOf(ByVal item As T) As Integer Implements IList(Of T).IndexOf
        Return marrList.IndexOf(item)
    End Function

    ''' <summary>
    ''' this method will clean the collection of elements that achieve a true in the FilterFunction passed to the funciton
    ''' </summary>
    ''' <param name="func">A DelegateFunction pointer to BaseList(Of T).FilterFunction(Of T)</param>
    ''' <remarks></remarks>
    Public Sub CleanUp(ByVal func As FilterFunction)
        If func Is Nothing Then Return
        ' Walking backwards keeps the indexes still to be visited valid. Removing index 3 shifts
        ' only the items after it, and those have already been checked.
        For intIndex As Integer = marrList.Count - 1 To 0 Step -1
            If func.Invoke(Me.Item(intIndex)) Then
                ' Removes straight from marrList, so no ItemRemoved or CollectionChanged is raised
                ' for these removals and mintHashCode keeps its previous value.
                marrList.RemoveAt(intIndex)
            End If
        Next
    End Sub

    Public Function Filter(ByVal func As FilterFunction) As IList(Of T)
        ' With no filter the list itself is returned, not a copy. Otherwise the result is a new
        ' List(Of T) that later changes here do not affect.
        If func Is Nothing Then Return Me
        Dim lstTmp As IList(Of T) = New List(Of T)
        For Each jobj As T In Me
            If func(jobj) Then lstTmp.Add(jobj)
        Next
        Return lstTmp
    End Function

    ''' <summary>
    ''' this function will calculate the HashCode for the whole
    ''' Collection when called
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CalculateHashCode()
        ' Each non-null item's hash is XORed onto a seed of zero. Example: items hashing 5 and 3
        ' give 0 Xor 5 = 5, then 5 Xor 3 = 6. XOR ignores order, and an
        ' item hashing the same twice cancels itself out (5 Xor 5 = 0).
        mintHashCode = 0
        For Each Item As T In marrList
            ' Nothing items are skipped because calling GetHashCode on Nothing throws a
            ' NullReferenceException.
            If Not Item Is Nothing Then
                mintHashCode = mintHashCode Xor Item.GetHashCode()
            End If
        Next
    End Sub

    ''' <summary>
    ''' this function will serve the HashCode for the current scenario
    ''' </summary>
    ''' <returns>A GetHashCode for the current contents of the list. includes A new 
    ''' Hash number that is generated when an item is added or deleted</returns>
    ''' <remarks>The hashcode is recalculated on every call.</remarks>
    Public Overrides Function GetHashCode() As Integer
        ' The hash is rebuilt from every item on each call, so the cost grows with Count.
        CalculateHashCode()
        Return mintHashCode
    End Function

    Public Overrides Function Equals(ByVal other As Object) As Boolean
        Dim objList As BaseList(Of T)

        ' A Nothing argument fails this test, so it returns False. Different subclasses of
        ' BaseList(Of T) can compare equal.
        If Not TypeOf other Is BaseList(Of T) Then
            Return False
        Else
            objList = DirectCast(other, BaseList(Of T))
        End If
        ' Counts must match, and each item must be matched by a separate item in the other list, so
        ' order is ignored.
        If Not marrList.Count.Equals(objList.Count) Then Return False
        Dim lstOther As New List(Of T)(objList.marrList)
        For Each objBase As T In marrList
            If Not lstOther.Remove(objBase) Then
                Return False
            End If
        Next
        Return True
    End Function


#End Region

#Region " Event handlers "
    Private Sub OnItemAdded(ByVal Item As T)
        ' No item or index is passed, so Reset is the only action that fits.
        RaiseEvent CollectionChanged(Me, New NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset))
    End Sub
    Private Sub OnItemRemoved()
        RaiseEvent CollectionChanged(Me, New NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset))
    End Sub
#End Region
End Class
End Namespace
