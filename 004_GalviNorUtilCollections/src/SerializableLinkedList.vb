' Keeps a doubly linked chain of LinkedListNode(Of T) objects reached from one head field, with a
' running count, and offers list-style insertion, removal, lookup and reordering on top of it.
' Most operations walk the chain from the head, either through Next links or through the nested
' Enumerator that For Each over the list uses. GetObjectData writes every element as a numbered
' entry, and the protected constructor appends those entries back in order. The add, remove and
' reorder methods raise ItemAdded, ItemRemoved or ItemsOrderChanged, while Clear raises none. A
' shared enumerating flag must be set before an Enumerator is built, because its constructor calls
' Reset.
Imports System.Runtime.Serialization
Imports System.Security.Permissions

''' <summary>
''' Serializable version of the System.Collections.Generic.LinkedList 
''' </summary>
''' <typeparam name="T">Type format used to keep track of data</typeparam>
''' <remarks>Don't forget that the object T contained by the structure must also be serializable, if not you WILL get errors</remarks>
<Serializable()> _
Public Class SerializableLinkedList(Of T)
    Implements ICollection, ICloneable, ISerializable

    ' #############################################################################################
    '               LOCAL VARIABLES
    ' #############################################################################################
    Private mobjFirst As LinkedListNode(Of T) = Nothing
    ''' <summary>
    ''' Kept in step by each add and remove method rather than recounted; Count, Add and Equals read
    ''' it directly. Removals decrement only while it is above zero, so it never goes negative.
    ''' </summary>
    Private mintCount As Integer = 0
    ''' <summary>
    ''' Enumerator.Reset throws InvalidOperationException while this is False. AddFirst, AddLast,
    ''' RemoveFirst and RemoveLast set it back to False, so after any of them a Reset on an
    ''' enumerator taken earlier fails.
    ''' </summary>
    Private mboolIsEnumerating As Boolean = False

    ' #############################################################################################
    '               PROPERTIES and METHODS for ICollection 
    ' #############################################################################################
    Public Function Add(ByVal Item As T) As Integer
        ' Returns the new size, not a position: adding to a list of two elements returns 3.
        Me.AddLast(Item)
        Return Me.mintCount
    End Function

    ''' <summary>
    ''' Drops the head and zeroes the count without raising ItemRemoved and without touching the
    ''' enumerating flag.
    ''' </summary>
    Public Sub Clear()
        Me.mobjFirst = Nothing
        Me.mintCount = 0
    End Sub

    Public Function Contains(ByVal value As T) As Boolean
        Dim [each] As Object
        ' Elements are compared with the shared Object.Equals, so a Nothing element is compared
        ' safely.
        For Each [each] In Me
            If Object.Equals([each], value) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Walks the chain from the head to see whether this exact node is linked in, matching nodes by
    ''' their hash codes rather than their values. A Nothing node gives False.
    ''' </summary>
    Public Function Contains(ByVal node As LinkedListNode(Of T)) As Boolean
        If node Is Nothing Then Return False
        Dim currentNode As LinkedListNode(Of T) = Me.mobjFirst
        Do While (Not currentNode Is Nothing)
            If currentNode.GetHashCode.Equals(node.GetHashCode) Then
                Return True
            End If
            currentNode = currentNode.Next
        Loop
        Return False
    End Function

    Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
        Get
            Return Me.mintCount
        End Get
    End Property

    ''' <summary>
    ''' Copies elements in enumeration order into consecutive slots from index, so a three-element
    ''' list copied at index 2 fills slots 2, 3 and 4. SetValue raises its own exception when a slot
    ''' is past the end or an element does not fit the array type.
    ''' </summary>
    Public Sub CopyTo(array As System.Array, index As Integer) Implements System.Collections.ICollection.CopyTo
        'Index validity and array type will be checked by the array.setvalue function
        If array Is Nothing Then
            Throw New ArgumentNullException("array", "Null array reference")
        ElseIf index < 0 Then
            Throw New ArgumentOutOfRangeException("index", "Index is out of range")
        ElseIf array.Rank > 1 Then
            Throw New ArgumentException("Array is multi-dimensional", "array")
        Else
            Dim [each] As Object
            For Each [each] In Me
                array.SetValue([each], index)
                index = index + 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reports False, and SyncRoot returns the list itself, so callers that share a list across
    ''' threads lock on that object themselves.
    ''' </summary>
    Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
        Get
            Return Me
        End Get
    End Property


    '(see Collections.ICollection)
    ' ============================================================================================================

    ' #############################################################################################
    '               METHOD METHODS for ICloneable 
    ' #############################################################################################
    Public Overridable Function Clone() As Object Implements ICloneable.Clone
        ' Goes through the ICollection constructor, which enumerates this list and appends each
        ' element with AddLast. The clone therefore gets its own node chain in the same order, and
        ' the element values are passed across as they are.
        Return (New SerializableLinkedList(Of T)(Me))
    End Function

    '(see ICloneable)
    ' ============================================================================================================

    ' #############################################################################################
    '               New FUNCTIONS for the Serializable linked list
    ' #############################################################################################
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The For Each loop converts each element to T, so an element that cannot be converted throws
    ''' part way through. ItemAdded is raised for each element, but no handler can be attached yet
    ''' during construction.
    ''' </summary>
    Public Sub New(ByVal Collection As ICollection)
        Dim [each] As T
        For Each [each] In Collection
            Me.AddLast([each])
        Next
    End Sub

    ''' <summary>
    ''' Pairs with GetObjectData. It rejects a null info, then appends each entry's value, cast to
    ''' T, in the order the entries are enumerated. Because they were written head to tail, this
    ''' rebuilds the saved order.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        If info Is Nothing Then
            Throw New ArgumentNullException("info")
        Else
            Dim entry As SerializationEntry
            For Each entry In info
                Me.AddLast(CType(entry.Value, T))
            Next
        End If
    End Sub

    'Using regular classes for iteration
    Public Function AddAfter(ByVal node As LinkedListNode(Of T), ByVal value As T) As LinkedListNode(Of T)
        ' Splices the new node in right after node. The head never changes here, because the new
        ' node always has a predecessor. For A <-> B, AddAfter(A, X) gives A <-> X <-> B.
        Dim locvarNewNode As New LinkedListNode(Of T)(value)
        ' For Nothing, or a node not in this chain, this returns Nothing, leaves the list
        ' untouched and discards the node created above.
        If Not Me.Contains(node) Then Return Nothing
        Dim nexObjTemp As LinkedListNode(Of T)
        nexObjTemp = node
        Dim objTempNext As LinkedListNode(Of T) = nexObjTemp.Next
        nexObjTemp.Next = locvarNewNode
        If Not objTempNext Is Nothing Then
            objTempNext.Previous = locvarNewNode
        End If
        locvarNewNode.Next = objTempNext
        locvarNewNode.Previous = nexObjTemp
        Me.mintCount += 1
        RaiseEvent ItemAdded(value)
        Return locvarNewNode
    End Function

    ''' <summary>
    ''' Mirror of AddAfter: the new node goes between node and its old predecessor, so for A
    ''' &lt;-&gt; B, AddBefore(B, X) gives A &lt;-&gt; X &lt;-&gt; B.
    ''' </summary>
    Public Function AddBefore(ByVal node As LinkedListNode(Of T), ByVal value As T) As LinkedListNode(Of T)
        Dim locvarNewNode As New LinkedListNode(Of T)(value)
        If Not Me.Contains(node) Then Return Nothing
        Dim nexObjTemp As LinkedListNode(Of T)
        nexObjTemp = node
        Dim objTempPrevious As LinkedListNode(Of T) = nexObjTemp.Previous
        nexObjTemp.Previous = locvarNewNode
        If Not objTempPrevious Is Nothing Then
            objTempPrevious.Next = locvarNewNode
        End If
        locvarNewNode.Next = nexObjTemp
        locvarNewNode.Previous = objTempPrevious
        ' When node was the head, the new node has no predecessor and must become the head, or it
        ' could not be reached from mobjFirst. The head exists here because Contains succeeded.
        If node.GetHashCode.Equals(mobjFirst.GetHashCode) Then
            Me.mobjFirst = locvarNewNode
        End If
        Me.mintCount += 1
        RaiseEvent ItemAdded(value)
        Return locvarNewNode
    End Function

    'Using generic syntax for insertion methods 
    Public Sub AddFirst(item As T)
        Me.mboolIsEnumerating = False
        Dim objTemp As LinkedListNode(Of T)
        ' An empty list gets a fresh single node. Otherwise the new node is linked in front of the
        ' old head and replaces it, and in both cases the value is stored after linking.
        If mobjFirst Is Nothing Then
            Me.mobjFirst = New LinkedListNode(Of T)
            Me.mobjFirst.Next = Nothing
            Me.mobjFirst.Previous = Nothing
        Else
            objTemp = New LinkedListNode(Of T)
            Me.mobjFirst.Previous = objTemp
            objTemp.Next = Me.mobjFirst
            objTemp.Previous = Nothing
            Me.mobjFirst = objTemp
        End If
        Me.mobjFirst.Value = item
        ' ItemAdded is raised before the count goes up, so a handler reading Count sees the old
        ' size. AddLast follows the same order.
        RaiseEvent ItemAdded(item)
        Me.mintCount += 1
    End Sub

    Public Sub AddLast(item As T)
        Me.mboolIsEnumerating = False
        'if the first node is empty we add the object to the first node
        Dim objLast As LinkedListNode(Of T) = Me.Last
        If objLast Is Nothing Then
            Me.mobjFirst = New LinkedListNode(Of T)
            mobjFirst.Next = Nothing
            mobjFirst.Previous = Nothing
            mobjFirst.Value = item
        Else
            Dim objTemp As New LinkedListNode(Of T)
            objTemp.Value = item
            objLast.Next = objTemp
            objTemp.Previous = objLast
            objTemp.Next = Nothing
        End If
        RaiseEvent ItemAdded(item)
        Me.mintCount += 1
    End Sub

    ' #############################################################################################
    '               EVENTS for the SerializableLinkedList class
    ' #############################################################################################
    Public Event ItemAdded(ByVal Item As T)
    ''' <summary>
    ''' DownOneLevel and UpOneLevel raise this with the two swapped values, and ReplaceBy raises it
    ''' with Nothing for both.
    ''' </summary>
    Public Event ItemsOrderChanged(ByRef SwappedObject1 As Object, ByRef SwappedObject2 As Object)
    Public Event ItemRemoved()

    ' #############################################################################################
    '               PROPERTIES and METHODS for the SerializableLinkedList class
    ' #############################################################################################

    Public ReadOnly Property First() As LinkedListNode(Of T)
        Get
            Return mobjFirst
        End Get
    End Property

    ''' <summary>
    ''' No tail is stored, so this follows Next links from the head to the first node without a
    ''' successor. An empty list gives Nothing.
    ''' </summary>
    Public ReadOnly Property Last() As LinkedListNode(Of T)
        Get
            Dim currentEl As LinkedListNode(Of T) = Me.mobjFirst
            If currentEl Is Nothing Then
                Return Nothing
            Else
                Do While (Not currentEl.Next Is Nothing)
                    currentEl = currentEl.Next
                Loop
                Return currentEl
            End If
        End Get
    End Property

    ''' <summary>
    ''' Walks the enumerator counting positions from zero. For a, b, c, Item(1) returns b, while a
    ''' negative index or one of 3 or more runs off the end and gives the default value of T.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As T
        Get
            Dim currentIndex As Integer = 0
            Dim [each] As T
            For Each [each] In Me
                If currentIndex.Equals(Index) Then
                    Return [each]
                End If
                currentIndex = currentIndex + 1
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns the first node whose value matches, or Nothing when the list is empty or nothing
    ''' matches.
    ''' </summary>
    Public Function Find(ByVal value As T) As LinkedListNode(Of T)
        Dim currentNode As LinkedListNode(Of T) = mobjFirst
        If currentNode Is Nothing Then Return Nothing

        'first seek for the hash code
        Do While (Not currentNode Is Nothing)
            ' A node is returned by this pass only when its value also passes Equals. Only the
            ' first match is returned.
            If currentNode.Value.GetHashCode.Equals(value.GetHashCode) AndAlso currentNode.Value.Equals(value) Then
                Return currentNode
            Else
                currentNode = currentNode.Next
            End If
        Loop

        'if nothing found with the HashCode, seek for Identity (default behavior)
        currentNode = Me.mobjFirst
        ' Reached only when the first pass found nothing. This pass compares with Equals alone,
        ' ignoring hash codes, and again returns the first hit.
        Do While (Not currentNode Is Nothing)
            If currentNode.Value.Equals(value) Then
                Return currentNode
            Else
                currentNode = currentNode.Next
            End If
        Loop
        Return Nothing
    End Function

    ''' <summary>
    ''' Protected, so outside code reaches it only through the IEnumerable implementation below,
    ''' which For Each uses.
    ''' </summary>
    Protected Function GetEnumerator() As System.Collections.IEnumerator
        Me.mboolIsEnumerating = True
        Return New Enumerator(Me)
    End Function

    Private Function System_Collections_IEnumerable_GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function

    Public Overrides Function GetHashCode() As Integer
        Dim myHash As Integer = 0
        Dim [each] As Object
        For Each [each] In Me
            ' XOR makes the result independent of element order. The result depends only on the
            ' elements, and Nothing elements are skipped.
            If Not [each] Is Nothing Then myHash = myHash Xor [each].GetHashCode
        Next
        Return myHash
    End Function

    ''' <summary>
    ''' Two lists are equal only when both are SerializableLinkedList(Of T) with the same count and
    ''' their nodes compare equal position by position. Nothing, or a list of another element type,
    ''' gives False.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Not TypeOf obj Is SerializableLinkedList(Of T) Then Return False
        Dim otherList As SerializableLinkedList(Of T) = CType(obj, SerializableLinkedList(Of T))
        If Not Me.mintCount.Equals(otherList.Count) Then Return False
        Dim currentNode As LinkedListNode(Of T) = Me.mobjFirst
        Dim otherNode As LinkedListNode(Of T) = otherList.First
        Do While (Not currentNode Is Nothing)
            ' Compares the node objects with the node type's Equals, not their Value properties.
            If Not currentNode.Equals(otherNode) Then
                Return False
            End If
            If Not otherNode Is Nothing Then otherNode = otherNode.Next
            currentNode = currentNode.Next
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Callers must hold serialization formatter permission. Elements are written head to tail,
    ''' which is the order the deserialization constructor rebuilds.
    ''' </summary>
    <SecurityPermissionAttribute(SecurityAction.Demand, SerializationFormatter:=True)> _
    Protected Sub GetObjectData(info As SerializationInfo, context As StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        If info Is Nothing Then
            Throw New ArgumentNullException("info")
        Else
            ' MemberCount is read before each AddValue, so for a list x, y, z the entries are
            ' named 0, 1 and 2.
            Dim [each] As Object
            For Each [each] In Me
                ' Each entry is named by its position in the list, so equal elements get distinct
                ' names.
                info.AddValue(info.MemberCount.ToString, [each])
            Next
        End If
    End Sub

    'Replaces the occurences of a using by b
    Public Sub ReplaceBy(ByRef ActualValue As T, ByRef NewValue As T)
        ' Only the first node that Find matches gets the new value, and later equal elements keep
        ' the old one. Neither argument is assigned to. ItemsOrderChanged is raised even though
        ' the order is untouched.
        Dim matchingNode As LinkedListNode(Of T) = Me.Find(ActualValue)
        If matchingNode Is Nothing Then
            Exit Sub
        Else
            matchingNode.Value = NewValue
            RaiseEvent ItemsOrderChanged(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Unlinks the first node that Find locates and returns False when there is none. Its
    ''' neighbours are relinked to each other, so removing B from A, B, C leaves A &lt;-&gt; C.
    ''' </summary>
    Public Function Remove(ByVal value As T) As Boolean
        Dim objNodeForValue As LinkedListNode(Of T) = Me.Find(value)
        If objNodeForValue Is Nothing Then Return False
        Dim objTempNext As LinkedListNode(Of T) = objNodeForValue.Next
        Dim objTempPrevious As LinkedListNode(Of T) = objNodeForValue.Previous
        If Not objTempNext Is Nothing Then
            objTempNext.Previous = objTempPrevious
        End If
        If Not objTempPrevious Is Nothing Then
            objTempPrevious.Next = objTempNext
        End If
        'if we are deleting the first element
        If objNodeForValue.GetHashCode.Equals(mobjFirst.GetHashCode) Then
            ' When the removed node was the head, matched by hash code, its successor becomes the
            ' head, or Nothing if it was the only node.
            Me.mobjFirst = objTempNext
        End If
        objNodeForValue = Nothing
        If Me.mintCount > 0 Then Me.mintCount -= 1
        RaiseEvent ItemRemoved()
        Return True
    End Function

    ''' <summary>
    ''' Two checks come first: the node's value must be present in the list, found with Contains,
    ''' and the node itself must then be found in the chain by hash code. If either check fails,
    ''' this returns False with no change.
    ''' </summary>
    Public Function Remove(ByVal node As LinkedListNode(Of T)) As Boolean
        If node Is Nothing Then Return False
        If Not Me.Contains(node.Value) Then Return False
        Dim objTemp As LinkedListNode(Of T) = Me.mobjFirst
        Do While (Not objTemp Is Nothing)
            If objTemp.GetHashCode.Equals(node.GetHashCode) Then
                Exit Do
            Else
                objTemp = objTemp.Next
            End If
        Loop

        If objTemp Is Nothing Then Return False
        Dim objTempNext As LinkedListNode(Of T) = objTemp.Next
        Dim objTempPrevious As LinkedListNode(Of T) = objTemp.Previous
        If Not objTempNext Is Nothing Then
            objTempNext.Previous = objTempPrevious
        End If
        If Not objTempPrevious Is Nothing Then
            objTempPrevious.Next = objTempNext
        End If
        'if we are deleting the first element
        If objTemp.GetHashCode.Equals(mobjFirst.GetHashCode) Then
            Me.mobjFirst = objTempNext
        End If
        node = Nothing
        If Me.mintCount > 0 Then Me.mintCount -= 1
        RaiseEvent ItemRemoved()
        Return True
    End Function

    'Using generic syntax for removal methods
    Public Function RemoveFirst() As Object
        ' Returns the removed value as Object, or Nothing for an empty list, so the caller cannot
        ' tell an empty list from a stored Nothing.
        Me.mboolIsEnumerating = False
        Dim objTemp As LinkedListNode(Of T)
        objTemp = Me.mobjFirst
        If objTemp Is Nothing Then Return Nothing
        Dim tempobj As Object = objTemp.Value
        If objTemp.Next Is Nothing Then
            Me.mobjFirst = Nothing
        Else
            Dim secondTemp As LinkedListNode(Of T) = objTemp.Next
            secondTemp.Previous = Nothing
            objTemp = Nothing
            Me.mobjFirst = secondTemp
        End If
        If Me.mintCount > 0 Then Me.mintCount -= 1
        RaiseEvent ItemRemoved()
        Return tempobj
    End Function

    Public Function RemoveLast() As Object
        Me.mboolIsEnumerating = False
        ' A tail without a predecessor is the only node, so the head is cleared; otherwise the
        ' predecessor becomes the new tail.
        Dim objTemp As LinkedListNode(Of T) = Me.Last
        If objTemp Is Nothing Then Return Nothing
        Dim tempobj As Object = objTemp.Value
        If objTemp.Previous Is Nothing Then
            Me.mobjFirst = Nothing
        Else
            objTemp.Previous.Next = Nothing
            objTemp = Nothing
        End If
        If Me.mintCount > 0 Then Me.mintCount -= 1
        RaiseEvent ItemRemoved()
        Return tempobj
    End Function


    ''' <summary>
    ''' Swaps the matching node with its predecessor, moving it one place toward the head: for A, B,
    ''' C, D and value C the result is A, C, B, D. A value that is not found, or is already at the
    ''' head, changes nothing and raises nothing.
    ''' </summary>
    Public Sub DownOneLevel(ByVal value As T)
        Dim objNodeForValue As LinkedListNode(Of T) = Me.Find(value) 'finds the node containing the value
        Dim tmpNext As LinkedListNode(Of T) = Nothing
        Dim tempNextNext As LinkedListNode(Of T) = Nothing
        Dim tempPrevious As LinkedListNode(Of T) = Nothing
        If objNodeForValue Is Nothing Then
            Exit Sub
        ElseIf objNodeForValue.Previous Is Nothing Then
            Exit Sub
        Else
            ' In the example, tempNextNext is A and becomes C's new predecessor, and tmpNext is D,
            ' which is relinked to B.
            tmpNext = objNodeForValue.Next
            tempPrevious = objNodeForValue.Previous
            If Not tempPrevious Is Nothing Then tempNextNext = tempPrevious.Previous
            objNodeForValue.Previous = tempNextNext
            objNodeForValue.Next = tempPrevious
            If Not tempNextNext Is Nothing Then
                tempNextNext.Next = objNodeForValue
            End If
            If Not tempPrevious Is Nothing Then
                tempPrevious.Next = tmpNext
                tempPrevious.Previous = objNodeForValue
                ' The head is updated when the displaced node was the head.
                If mobjFirst Is tempPrevious Then
                    mobjFirst = objNodeForValue
                End If
            End If
            If Not tmpNext Is Nothing Then
                tmpNext.Previous = tempPrevious
            End If
            ' After the swap the moved node's Next is the one it displaced, so the event receives
            ' C then B.
            RaiseEvent ItemsOrderChanged(objNodeForValue.Value, objNodeForValue.Next.Value)
        End If
    End Sub

    ''' <summary>
    ''' Swaps the matching node with its successor, moving it one place toward the tail: for A, B,
    ''' C, D and value B the result is A, C, B, D. A value that is not found, or is already at the
    ''' tail, changes nothing.
    ''' </summary>
    Public Sub UpOneLevel(ByVal value As T)
        Dim objNodeForValue As LinkedListNode(Of T) = Me.Find(value) 'finds the node containing the value
        Dim tmpNext As LinkedListNode(Of T) = Nothing
        Dim tempNextNext As LinkedListNode(Of T) = Nothing
        Dim tempPrevious As LinkedListNode(Of T) = Nothing
        If objNodeForValue Is Nothing Then
            Exit Sub
        ElseIf objNodeForValue.Next Is Nothing Then
            Exit Sub
        Else
            ' In the example, C becomes B's predecessor, D its successor, and A is linked to C.
            ' The head moves to C only when B was the head.
            tmpNext = objNodeForValue.Next
            tempPrevious = objNodeForValue.Previous
            If Not tmpNext Is Nothing Then tempNextNext = tmpNext.Next
            objNodeForValue.Previous = tmpNext
            objNodeForValue.Next = tempNextNext
            If Not tempNextNext Is Nothing Then
                tempNextNext.Previous = objNodeForValue
            End If
            If Not tmpNext Is Nothing Then
                tmpNext.Next = objNodeForValue
                tmpNext.Previous = tempPrevious
                If mobjFirst Is objNodeForValue Then
                    mobjFirst = tmpNext
                End If
            End If
            If Not tempPrevious Is Nothing Then
                tempPrevious.Next = tmpNext
            End If
            ' After the swap the moved node's Previous is the node it passed, so the event
            ' receives B then C.
            RaiseEvent ItemsOrderChanged(objNodeForValue.Value, objNodeForValue.Previous.Value)
        End If
    End Sub

    ' #############################################################################################
    '               CLASS Enumerator
    ' #############################################################################################
    Friend Class Enumerator
        Implements System.Collections.IEnumerator

        ''' <summary>
        ''' First is read only at the first MoveNext, so changes made before that call are seen.
        ''' </summary>
        Private mobjList As SerializableLinkedList(Of T)
        Private mobjCursor As LinkedListNode(Of T)

        Public Sub New(ByRef List As SerializableLinkedList(Of T))
            Me.mobjList = List
            Me.Reset()
        End Sub

        ''' <summary>
        ''' Gives Nothing both before the first MoveNext and after the last one.
        ''' </summary>
        Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                If Me.mobjCursor Is Nothing Then
                    Return Nothing
                Else
                    Return Me.mobjCursor.Value
                End If
            End Get
        End Property

        ''' <summary>
        ''' Advances one node per call. Walking off the tail sets the cursor back to Nothing, the
        ''' same state as before the start, so another call after False starts again from First.
        ''' </summary>
        Public Overridable Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            If Me.mobjCursor Is Nothing Then
                'will initialize the enumeration
                Me.mobjCursor = Me.mobjList.First
            Else
                'already started
                Me.mobjCursor = Me.mobjCursor.Next
            End If
            If Me.mobjCursor Is Nothing Then Return False
            Return True
        End Function

        Public Overridable Sub Reset() Implements System.Collections.IEnumerator.Reset
            If Not Me.mobjList.mboolIsEnumerating Then Throw New InvalidOperationException
            Me.mobjCursor = Nothing
        End Sub
    End Class
    '(See Enumerator Class)
    ' ============================================================================================================

End Class
'(see SerializableLinkedList class)
' ============================================================================================================
