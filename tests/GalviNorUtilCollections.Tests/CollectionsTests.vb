' Tests for the serializable and observable collection types in GalviNor.Util.Collections. Each
' test builds a small collection, changes it, and checks its contents and the events it raises.
' The XML round trips all go through RoundTrip. The linked-list test uses a shared swaps field,
' filled by OnSwap from ItemsOrderChanged, to record the order in which items were swapped.
Imports System.IO
Imports System.Xml.Serialization
Imports System.Collections.Specialized
Imports System.Runtime.Serialization.Formatters.Binary
Imports GalviNor.Util.Collections

Public Class CollectionsTests

    ''' <summary>
    ''' Serializes the value to an XML string and reads it back into a new instance, so a test can
    ''' compare the result with the value it started from.
    ''' </summary>
    Private Shared Function RoundTrip(Of T)(value As T) As T
        Dim ser As New XmlSerializer(GetType(T))
        Using sw As New StringWriter()
            ser.Serialize(sw, value)
            Using sr As New StringReader(sw.ToString())
                Return CType(ser.Deserialize(sr), T)
            End Using
        End Using
    End Function

    <Fact>
    Public Sub DictionnaryList_AddReplaceRemove_RaiseEvents_AndRoundTripXml()
        Dim list As New SerializableDictionnaryList(Of String, Integer)
        Dim actions As New List(Of NotifyCollectionChangedAction)
        AddHandler list.CollectionChanged, Sub(s, e) actions.Add(e.Action)
        list.Add("a", 1)
        list.Add("b", 2)
        list("a") = 5
        ' Setting a key to the value it already holds adds no action, so only one Replace appears
        ' in the expected list.
        list("a") = 5
        Assert.True(list.Remove("b"))
        Assert.Equal(New NotifyCollectionChangedAction() {NotifyCollectionChangedAction.Add, NotifyCollectionChangedAction.Add,
                      NotifyCollectionChangedAction.Replace, NotifyCollectionChangedAction.Remove}, actions.ToArray())
        ' The indexer only replaces existing keys: a missing key throws instead of being added.
        Assert.Throws(Of KeyNotFoundException)(Sub() list("z") = 1)

        list.Add("c", 3)
        Dim copy = RoundTrip(list)
        Assert.Equal(2, copy.Count)
        Assert.Equal(5, copy("a"))
        Assert.Equal(3, copy("c"))
    End Sub

    <Fact>
    Public Sub SortedList_RoundTripsXml_InKeyOrder()
        Dim list As New SerializableSortedList(Of Integer, String)
        list.Add(2, "two")
        list.Add(1, "one")
        ' With two items, index 7 is out of range; the call returns without throwing and leaves
        ' both entries in place.
        list.RemoveAt(7)
        Dim copy = RoundTrip(list)
        Assert.Equal({1, 2}, copy.Keys.ToArray())
        Assert.Equal("two", copy(2))
        ' GetEnumeratorT yields values in key order, so the first value is the one stored under
        ' key 1.
        Dim e = copy.GetEnumeratorT()
        Assert.True(e.MoveNext())
        Assert.Equal("one", e.Current)
    End Sub

    Private swaps As New List(Of String)
    ''' <summary>
    ''' Records each swap as "moved&gt;passed", for example "a&gt;b" when a moves past b.
    ''' </summary>
    Private Sub OnSwap(ByRef first As Object, ByRef second As Object)
        swaps.Add(first & ">" & second)
    End Sub

    <Fact>
    Public Sub LinkedList_AddsReordersRemoves_AndRaisesEvents()
        Dim list As New SerializableLinkedList(Of String)
        Dim added As Integer, removed As Integer
        ' Add and AddLast both raise ItemAdded, which gives a count of 3 after three calls.
        AddHandler list.ItemAdded, Sub(i) added += 1
        AddHandler list.ItemRemoved, Sub() removed += 1
        AddHandler list.ItemsOrderChanged, AddressOf OnSwap
        list.Add("a")
        list.Add("b")
        list.AddLast("c")
        Assert.Equal(3, added)
        Assert.Equal(3, list.Count)

        ' UpOneLevel swaps "a" with its next neighbour, which turns [a,b,c] into [b,a,c].
        ' DownOneLevel then swaps "c" with its previous neighbour, which gives [b,c,a].
        list.UpOneLevel("a")
        Assert.Equal({"b", "a", "c"}, list.Cast(Of String).ToArray())
        Assert.Equal("b", list.First.Value)
        list.DownOneLevel("c")
        Assert.Equal({"b", "c", "a"}, list.Cast(Of String).ToArray())
        Assert.Equal({"a>b", "c>a"}, swaps)

        list.AddBefore(list.First, "z")
        Assert.Equal("z", list.First.Value)
        Assert.True(list.Remove("c"))
        Assert.Equal({"z", "b", "a"}, list.Cast(Of String).ToArray())
        Assert.Equal(1, removed)
    End Sub

    <Fact>
    Public Sub LinkedList_MovesAnItemPastEqualOnes()
        Dim list As New SerializableLinkedList(Of String)
        list.Add("a")
        list.Add("a")
        list.Add("b")
        ' "b" swaps with the "a" just before it, even though two equal items are present, and no
        ' node is lost.
        list.DownOneLevel("b")
        Assert.Equal({"a", "b", "a"}, list.Cast(Of String).ToArray())
        Assert.Equal(3, list.Count)
    End Sub

    <Fact>
    Public Sub LinkedList_RoundTripsThroughSerialization()
        Dim list As New SerializableLinkedList(Of String)
        list.Add("x")
        list.Add("y")
        Dim bf As New BinaryFormatter()
        Using ms As New MemoryStream()
            bf.Serialize(ms, list)
            ms.Position = 0
            Dim copy = CType(bf.Deserialize(ms), SerializableLinkedList(Of String))
            Assert.Equal({"x", "y"}, copy.Cast(Of String).ToArray())
        End Using
    End Sub
    ''' <summary>
    ''' Clone builds a separate instance. Equals and GetHashCode compare by Value, which lets the
    ''' collection's clone and equality be checked by content.
    ''' </summary>
    Public Class Cell
        Implements ICloneable
        Public Property Value As Integer
        Public Function Clone() As Object Implements ICloneable.Clone
            Return New Cell With {.Value = Value}
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is Cell AndAlso DirectCast(obj, Cell).Value = Value
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return Value
        End Function
    End Class

    <Fact>
    Public Sub ObservableCollection_ClonesItsItems_ComparesByContent_AndRoundTripsXml()
        Dim list As New CustomObservableCollection(Of Cell)
        Dim actions As New List(Of NotifyCollectionChangedAction)
        AddHandler list.CollectionChanged, Sub(s, e) actions.Add(e.Action)
        list.AddRange({New Cell With {.Value = 1}, New Cell With {.Value = 2}})
        Assert.Equal({NotifyCollectionChangedAction.Add, NotifyCollectionChangedAction.Add}, actions.ToArray())

        Dim copy = CType(list.Clone(), CustomObservableCollection(Of Cell))
        ' The cloned collection holds new Cell instances, not the originals, so changing copy(1)
        ' leaves list unchanged.
        Assert.NotSame(list(0), copy(0))
        Assert.True(list.Equals(copy))
        Assert.Equal(list.GetHashCode(), copy.GetHashCode())
        copy(1).Value = 3
        Assert.False(list.Equals(copy))
        Assert.True(list.Equals(RoundTrip(list)))
    End Sub

    <Fact>
    Public Sub CustomList_ClonesAndComparesByContentInOrder()
        Dim list As New CustomList(Of Guid) From {Guid.NewGuid(), Guid.NewGuid()}
        Dim copy = CType(list.Clone(), CustomList(Of Guid))
        Assert.True(list.Equals(copy))
        ' The two new GUIDs differ, so reversing the list changes its order, and equality depends
        ' on order.
        copy.Reverse()
        Assert.False(list.Equals(copy))
    End Sub
End Class
