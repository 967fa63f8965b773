' Holds the ordered chain of exchangers on a stream and passes every exchanger's PropertyChanged
' on as its own. After any add, removal or reorder it rebuilds each exchanger's Previous and Next
' from the list order. It then raises PropertyChanged("Exchangers") and a Reset CollectionChanged.
' Handlers are attached on every way in (the add overloads, ItemAdded, ReplaceBy and the
' constructors) and detached by Remove-by-name and ReplaceBy. Each subscription removes the
' handler before adding it, so repeated attaching never doubles a notification. Lookups by name
' scan from the head, take the first case-sensitive match, and return Nothing or -1 when nothing
' matches.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Util.Collections

Namespace HeatExchange.Stream.Exchanger
    ''' <summary>
    ''' This class is there to block the exchangers without any aperture into this collection
    ''' The main methods overridden here are just to raise the PropertyChanged event.
    ''' So any computation related to the exchanger being added itself are not done here.
    ''' The only changes are done to hook the EventHandler onto the Exchanger being added.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable>
    Public Class Exchangers
        Inherits SerializableLinkedList(Of AHRExchanger)
        Implements IStreamElement, INotifyCollectionChanged, INotifyPropertyChanged

#Region "Events"
        Public Event CollectionChanged As NotifyCollectionChangedEventHandler Implements System.Collections.Specialized.INotifyCollectionChanged.CollectionChanged
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Constructors"
        Public Sub New()
            Call MyBase.New()
            Call AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Each exchanger is cloned, so the copy shares no exchanger objects with the source. Base
        ''' events are hooked only after the loop, so OnItemAdded does not run during the copy,
        ''' which is why the Previous/Next links are rebuilt explicitly.
        ''' </summary>
        Public Sub New(ByVal exchangers As Exchangers)
            Call MyBase.New()
            For Each item As AHRExchanger In exchangers
                Dim exchanger = CType(item.Clone(), AHRExchanger)
                Call Me.AddLast(exchanger)
                AttachExchangerToEventHandler(exchanger)
            Next
            Call UpdateExchangerNextPrevious()
            Call AddEventHandlers()
        End Sub

        ''' <summary>
        ''' This constructor hooks the exchangers and calls AddEventHandlers, so base item events are
        ''' routed to the handlers in this class.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            For Each item As AHRExchanger In Me
                AttachExchangerToEventHandler(item)
            Next
            Call AddEventHandlers()
        End Sub
#End Region

#Region "Methods"
        ''' <summary>
        ''' Removing before adding makes the method repeatable: calling it twice still leaves a
        ''' single subscription to each base event.
        ''' </summary>
        Private Sub AddEventHandlers()
            RemoveHandler MyBase.ItemAdded, AddressOf OnItemAdded
            AddHandler MyBase.ItemAdded, AddressOf OnItemAdded
            RemoveHandler MyBase.ItemsOrderChanged, AddressOf Me.OnItemsOrderChanged
            AddHandler MyBase.ItemsOrderChanged, AddressOf Me.OnItemsOrderChanged
            RemoveHandler MyBase.ItemRemoved, AddressOf OnItemRemoved
            AddHandler MyBase.ItemRemoved, AddressOf OnItemRemoved
        End Sub

        ''' <summary>
        ''' Adds the PropertyChanged eventHandler to the Exchanger
        ''' </summary>
        ''' <param name="exchanger"></param>
        ''' <remarks></remarks>
        Private Sub AttachExchangerToEventHandler(ByRef exchanger As AHRExchanger)
            If exchanger Is Nothing Then
                Exit Sub  'missing model
            End If
            ' Attaching happens both in the add overloads and again in OnItemAdded, so this
            ' remove-first step keeps each exchanger to one forwarding handler.
            RemoveHandler exchanger.PropertyChanged, AddressOf Me.OnPropertyChanged
            AddHandler exchanger.PropertyChanged, AddressOf OnPropertyChanged
        End Sub

        Private Sub DetachExchangerFromEventHandler(ByVal exchanger As AHRExchanger)
            If exchanger Is Nothing Then
                Exit Sub
            End If
            RemoveHandler exchanger.PropertyChanged, AddressOf Me.OnPropertyChanged
        End Sub

        Public Overloads Function AddAfter(ByVal node As LinkedListNode(Of AHRExchanger), ByVal value As AHRExchanger) As LinkedListNode(Of AHRExchanger)
            ' The handler is attached before the base inserts the value; the second attach from
            ' OnItemAdded then only replaces it.
            AttachExchangerToEventHandler(value)
            Return MyBase.AddAfter(node, value)
        End Function

        Public Overloads Function AddBefore(ByVal node As LinkedListNode(Of AHRExchanger), ByVal value As AHRExchanger) As LinkedListNode(Of AHRExchanger)
            AttachExchangerToEventHandler(value)
            Return MyBase.AddBefore(node, value)
        End Function
        Public Overloads Sub AddFirst(item As AHRExchanger)
            AttachExchangerToEventHandler(item)
            MyBase.AddFirst(item)
        End Sub

        Public Overloads Sub AddLast(item As AHRExchanger)
            AttachExchangerToEventHandler(item)
            MyBase.AddLast(item)
        End Sub
        Public Overrides Function Clone() As Object
            Return New Exchangers(Me)
        End Function

        ''' <summary>
        ''' Compares names with String.Equals, which is ordinal and case-sensitive, so "HX1" does
        ''' not match "hx1".
        ''' </summary>
        Public Function Contains(ByVal exchangerName As String) As Boolean
            Dim node = First
            While Not node Is Nothing
                If node.Value.Name.Equals(exchangerName) Then
                    Return True
                End If
                node = node.Next
            End While
            Return False
        End Function

        ''' <summary>
        ''' Returns the first node whose name matches, or Nothing; duplicate names past the first
        ''' are never reached.
        ''' </summary>
        Public Overloads Function Find(ByVal exchangerName As String) As LinkedListNode(Of AHRExchanger)
            Dim node = First
            While Not node Is Nothing
                If node.Value.Name.Equals(exchangerName) Then
                    Return node
                End If
                node = node.Next
            End While
            Return Nothing
        End Function

        Public Overloads Function Find(ByVal guid As Guid) As LinkedListNode(Of AHRExchanger)
            Dim node = First
            While Not node Is Nothing
                If node.Value.GUID.Equals(guid) Then
                    Return node
                End If
                node = node.Next
            End While
            Return Nothing
        End Function

        ''' <summary>
        ''' Matches by GUID rather than by reference, so a different object carrying the same GUID
        ''' is reported at that position. The index is zero-based and is -1 for Nothing or no match.
        ''' </summary>
        Public Overridable Function IndexOf(ByVal item As AHRExchanger) As Integer
            If item Is Nothing Then
                Return -1
            End If

            Dim node As LinkedListNode(Of AHRExchanger) = Me.First
            Dim i As Integer = 0

            While Not node Is Nothing
                If node.Value.GUID.Equals(item.GUID) Then
                    Return i
                End If

                node = node.Next
                i += 1
            End While
            Return -1
        End Function

        ''' <summary>
        ''' False for an empty name, an empty list or an empty last node, so callers need not check
        ''' those cases first.
        ''' </summary>
        Public Overridable Function IsLast(ByVal exchangerName As String) As Boolean
            If Util.IsNullOrEmptyString(exchangerName) Then
                Return False
            End If

            If Me.Last Is Nothing Then
                Return False
            End If

            If Me.Last.Value Is Nothing Then
                Return False
            End If

            If Me.Last.Value.Name.Equals(exchangerName) Then
                Return True
            End If

            Return False
        End Function

        Protected Sub NotifyPropertyChanged(ByVal info As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        End Sub

        ''' <summary>
        ''' Only the first matching exchanger is renamed, and nothing happens when no name matches.
        ''' </summary>
        Public Sub Rename(ByVal oldName As String, ByVal newName As String)
            Dim node = First
            While Not node Is Nothing
                If node.Value.Name.Equals(oldName) Then
                    node.Value.Name = newName
                    Return
                End If
                node = node.Next
            End While
        End Sub

        Public Overloads Sub Remove(ByVal exchangerName As String)
            Dim node = First
            While Not node Is Nothing
                If node.Value.Name.Equals(exchangerName) Then
                    ' The handler is detached before the node leaves the list, so the removed
                    ' exchanger's later changes no longer reach this list's listeners.
                    DetachExchangerFromEventHandler(node.Value)
                    MyBase.Remove(node)
                    Return
                End If
                node = node.Next
            End While
        End Sub

        Public Overloads Sub ReplaceBy(ByRef actualValue As AHRExchanger, ByRef newValue As AHRExchanger)
            ' Swaps the subscriptions first, so only the incoming exchanger's changes are
            ' forwarded once the base has replaced it.
            DetachExchangerFromEventHandler(actualValue)
            AttachExchangerToEventHandler(newValue)
            MyBase.ReplaceBy(actualValue, newValue)
        End Sub

        ''' <summary>
        ''' Copies the list order into each exchanger's own links, for example A,B,C gives
        ''' B.Previous=A and B.Next=C, while A.Previous and C.Next are Nothing. EquipmentExchanger
        ''' reads its Next when seeding temperatures, so these links must follow every change.
        ''' </summary>
        Private Sub UpdateExchangerNextPrevious()
            Dim node = First
            While Not node Is Nothing
                If Not node.Value Is Nothing Then
                    If Not node.Previous Is Nothing Then
                        node.Value.Previous = node.Previous.Value
                    Else
                        node.Value.Previous = Nothing
                    End If

                    If Not node.Next Is Nothing Then
                        node.Value.Next = node.Next.Value
                    Else
                        node.Value.Next = Nothing
                    End If
                End If
                node = node.Next
            End While
        End Sub

        Protected Overloads Sub OnItemAdded(ByVal item As AHRExchanger)
            AttachExchangerToEventHandler(item)
            Call UpdateExchangerNextPrevious()
            Call NotifyPropertyChanged("Exchangers")
            ' Reset tells listeners to reread the whole list instead of applying a single
            ' insertion.
            RaiseEvent CollectionChanged(Me, New System.Collections.Specialized.NotifyCollectionChangedEventArgs(System.Collections.Specialized.NotifyCollectionChangedAction.Reset))
        End Sub

        Protected Overloads Sub OnItemsOrderChanged(ByRef swappedObject1 As Object, ByRef swappedObject2 As Object)
            ' Both exchangers are flagged only when both items are exchangers, so each re-seeds
            ' its final temperature on its next update.
            If TypeOf swappedObject1 Is AHRExchanger And TypeOf swappedObject2 Is AHRExchanger Then
                DirectCast(swappedObject1, AHRExchanger).JustBeenSwapped = True
                DirectCast(swappedObject2, AHRExchanger).JustBeenSwapped = True
            End If
            Call UpdateExchangerNextPrevious()
            Call NotifyPropertyChanged("Exchangers")
            RaiseEvent CollectionChanged(Me, New System.Collections.Specialized.NotifyCollectionChangedEventArgs(System.Collections.Specialized.NotifyCollectionChangedAction.Reset))
        End Sub

        Protected Overloads Sub OnItemRemoved()
            Call UpdateExchangerNextPrevious()
            Call NotifyPropertyChanged("Exchangers")
            RaiseEvent CollectionChanged(Me, New System.Collections.Specialized.NotifyCollectionChangedEventArgs(System.Collections.Specialized.NotifyCollectionChangedAction.Reset))
        End Sub

        Protected Sub OnPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
            ' The exchanger's property name is passed on unchanged, with this list, not the
            ' exchanger, as the sender.
            Call NotifyPropertyChanged(e.PropertyName)
        End Sub
#End Region

    End Class
End Namespace
