' Makes each operation on a wrapped EquipmentList exclusive by holding a lock on Root, the object
' the wrapped list's SyncRoot returned, while it reads or changes Coll. Multi-step members such as
' Replace, Find, Rename and CleanUp keep the lock for the whole lookup-then-change sequence, so
' another thread can't move items between the two steps. The lock is reentrant for the thread that
' holds it, which lets these members call other locking members of this class. Code that uses the
' wrapped list directly, without locking its SyncRoot, is not held back.
Namespace BaseFramework
''' <summary>
''' Represente une collection thread-safe.
''' </summary>
''' <remarks>
'''  * Les items qui sont ajoutés dans les collections doivent être thread-safe, sinon, ils doivent être protégés dans la boucle foreach 
'''    de la même façon que les collections.
'''  * Toutes les méthodes d'accès doivent s'assurer de protéger main. Ainsi, l'objet root ne doit avoir aucune relation avec le 
'''    monde extérieur.
'''</remarks>
<CLSCompliant(True)> Public NotInheritable Class SyncList(Of T) : Inherits EquipmentList(Of T)
    ''' <summary>
    ''' Lock object shared by every wrapper built over the same list.
    ''' </summary>
    Private Root As ISyncList(Of T)
    ''' <summary>
    ''' The wrapped list. All data reads and writes below go to it while the lock is held.
    ''' </summary>
    Private Coll As EquipmentList(Of T)

    ''' <summary>
    ''' Reached through EquipmentList.Synchronized. Items must not be Nothing, since its SyncRoot is
    ''' read here.
    ''' </summary>
    Protected Friend Sub New(ByVal Items As EquipmentList(Of T))
        Coll = Items
        Root = Items.SyncRoot()
    End Sub

    Public Overloads ReadOnly Property Count() As Integer
        Get
            SyncLock Root
                Return Coll.Count
            End SyncLock
        End Get
    End Property
    Public Overloads ReadOnly Property IsReadOnly() As Boolean
        Get
            SyncLock Root
                Return Coll.IsReadOnly
            End SyncLock
        End Get
    End Property

    Default Public Overloads Property Item(ByVal index As Integer) As T
        Get
            SyncLock Root
                Return CType(Coll.Item(index), T)
            End SyncLock
        End Get
        Set(ByVal Value As T)
            SyncLock Root
                Coll.Item(index) = Value
            End SyncLock
        End Set
    End Property

    Public Overloads Sub Add(ByVal item As T)
        SyncLock Root
            Coll.Add(item)
        End SyncLock
    End Sub
    Public Overloads Sub RemoveAt(ByVal index As Integer)
        SyncLock Root
            Coll.RemoveAt(index)
        End SyncLock
    End Sub
    Public Overloads Sub Insert(ByVal index As Integer, ByVal item As T)
        SyncLock Root
            Coll.Insert(index, item)
        End SyncLock
    End Sub
    Public Overloads Sub Clear()
        SyncLock Root
            Coll.Clear()
        End SyncLock
    End Sub
    Public Overloads Function Contains(ByVal item As T) As Boolean
        SyncLock Root
            Return Coll.Contains(item)
        End SyncLock
    End Function

    ''' <summary>
    ''' Unsynchronized sequence.
    ''' </summary>
    ''' <returns>An iterator over the collection. This iterator is thread-unsafe</returns>
    ''' <remarks>It's recommended to use the generic parameter of the data structure to give the iterator a type info</remarks>
    Public Overloads Function GetEnumerator() As IEnumerator(Of T)
        ' The copy of references is taken while the lock is held, so the returned enumerator
        ' starts from a consistent state, but iterating it afterwards holds no lock.
        SyncLock Root
            Return Coll.GetEnumerator()
        End SyncLock
    End Function

    Public Overloads Function IndexOf(ByVal item As T) As Integer
        SyncLock Root
            Return Coll.IndexOf(item)
        End SyncLock
    End Function
    Public Overloads Function Remove(ByVal item As T) As Boolean
        SyncLock Root
            Return Coll.Remove(item)
        End SyncLock
    End Function
    Public Overloads Sub Replace(ByVal Name As String, ByVal NewItem As T)
        SyncLock Root
            ' Me.IndexOf and Me.Item take the same lock again on this thread, which is allowed.
            Dim index As Integer = Me.IndexOf(Name)

            If index <= -1 Then
                Throw New IndexOutOfRangeException(LanguageResources.ResourcesUtil.GetString(991, LanguageResources.LanguageSelection.Current))
            End If

            Me.Item(index) = NewItem
        End SyncLock
    End Sub
    Public Overloads Sub CleanUp(ByVal func As FilterFunction)
        SyncLock Root
            ' A Nothing func leaves the list unchanged.
            If func Is Nothing Then Exit Sub

            ' Walks backward, as in EquipmentList.CleanUp; func also receives Nothing items.
            For i As Integer = Coll.Count - 1 To 0 Step -1
                If func(Coll.Item(i)) Then Coll.RemoveAt(i)
            Next
        End SyncLock
    End Sub


    Public Overloads Function Contains(ByVal Name As String) As Boolean
        SyncLock Root
            Return Coll.Contains(Name)
        End SyncLock
    End Function

    Public Overloads Function IndexOf(ByVal Name As String) As Integer
        SyncLock Root
            Return Coll.IndexOf(Name)
        End SyncLock
    End Function

    Public Overloads Function Find(ByVal Name As String) As T
        SyncLock Root
            ' The lookup and the read both happen under one lock, so the index still points at the
            ' same item.
            Dim index As Integer = Coll.IndexOf(Name)
            If index = -1 Then
                Return Nothing
            Else
                Return CType(Me.Item(index), T)
            End If
        End SyncLock
    End Function

    Public Overloads Sub Rename(ByVal OldName As String, ByVal NewName As String)
        SyncLock Root
            ' Coll.Rename repeats this lookup. Both run under the same lock, so the item can't
            ' change between them.
            Dim index As Integer = IndexOf(OldName)

            If index = -1 Then Return
            Coll.Rename(OldName, NewName)
        End SyncLock
    End Sub

    Public Overloads Function Filter(ByVal func As FilterFunction) As IList(Of T)
        SyncLock Root
            ' Returns the wrapper itself, not a copy, when func is Nothing.
            If func Is Nothing Then Return Me

            Dim List As IList(Of T) = New List(Of T)

            For Each item As T In Me
                If item IsNot Nothing Then
                    If func(item) Then List.Add(item)
                End If
            Next

            Return List
        End SyncLock
    End Function

    Public Overloads ReadOnly Property IsSynchronized() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Returns the wrapped list's lock object, which by default is the wrapped list itself.
    ''' </summary>
    Public Overloads Function SyncRoot() As EquipmentList(Of T)
        Return CType(Me.Root, EquipmentList(Of T))
    End Function


End Class
End Namespace
