''' <summary>
''' Keeps a tree of named print-selection nodes in which each parent caches whether any and whether
''' all of its direct children are Selected. AddNode subscribes the parent to the child's
''' Selected_Changed event, raised only when the value really changes, and Child_SelectedChanged
''' rescans children just for the flag that change could alter. RemoveNode and Purge unhook that
''' handler before dropping a child. Purge first recurses, then drops children that are unselected
''' and flag no selected child. Dispose unhooks and disposes children recursively and clears
''' subscribers. Changes reach only the direct parent, and a childless node reports all children
''' selected.
''' </summary>
Public Class PrintNodeInformation
    Implements IDisposable

#Region "Event Definition"
    Public Class PrintNodeSelectedArgs
        Inherits EventArgs

        Public Property NewSelectedValue As Boolean

        Public Sub New(ByVal newSelectedValue As Boolean)
            Me.NewSelectedValue = newSelectedValue
        End Sub
    End Class

    Public Event Selected_Changed As EventHandler(Of PrintNodeSelectedArgs)
#End Region

#Region "Properties Definition"
    Private _DisposedValue As Boolean
    Private _Selected As Boolean = False
    Private _Children As New List(Of PrintNodeInformation)
    Private _AnyChildSelected As Boolean = False
    Private _AllChildSelected As Boolean = True
#End Region

    Public Property Name As String

    Public Property Selected As Boolean
        Get
            Return _Selected
        End Get
        Set(value As Boolean)
            If Not value = _Selected Then
                _Selected = value
                RaiseEvent Selected_Changed(Me,
                                            New PrintNodeSelectedArgs(value))
            End If
        End Set
    End Property

    Public ReadOnly Property Children As IEnumerable(Of PrintNodeInformation)
        Get
            Return _Children
        End Get
    End Property

    Public ReadOnly Property AnyChildSelected As Boolean
        Get
            Return _AnyChildSelected
        End Get
    End Property

    Public ReadOnly Property AreAllChildSelected As Boolean
        Get
            Return _AllChildSelected
        End Get
    End Property

    Public Sub AddNode(ByVal node As PrintNodeInformation)
        If node Is Nothing Then
            Throw New ArgumentNullException("node")
        End If
        _Children.Add(node)
        AddHandler node.Selected_Changed, AddressOf Child_SelectedChanged

        If node.Selected Then _AnyChildSelected = True
        If Not node.Selected Then _AllChildSelected = False

    End Sub

    ''' <summary>
    ''' Unhooks and removes only the first child with this name. The cached flags are recomputed
    ''' afterwards.
    ''' </summary>
    Public Sub RemoveNode(ByVal name As String)
        For i As Integer = 0 To _Children.Count - 1
            If _Children.Item(i).Name.Equals(name) Then
                RemoveHandler _Children.Item(i).Selected_Changed, AddressOf Child_SelectedChanged
                _Children.RemoveAt(i)
                _AnyChildSelected = FindAnyChildSelected()
                _AllChildSelected = FindAllChildSelected()
                Exit For
            End If
        Next
    End Sub

    Public Sub New()


    End Sub

#Region "Dispose Management"
    Public Sub Purge()
        For Each item As PrintNodeInformation In Children
            item.Purge()
        Next
        For i As Integer = _Children.Count - 1 To 0 Step -1
            If (Not _Children.Item(i).AnyChildSelected And Not _Children.Item(i).Selected) Then
                RemoveHandler _Children.Item(i).Selected_Changed, AddressOf Child_SelectedChanged
                _Children.RemoveAt(i)
            End If
        Next
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _DisposedValue Then
            If disposing Then
                For Each item As PrintNodeInformation In _Children
                    RemoveHandler item.Selected_Changed, AddressOf Child_SelectedChanged
                    item.Dispose()
                Next
                Selected_ChangedEvent = Nothing
            End If

        End If
        _DisposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#Region "Event Management"
    Private Sub Child_SelectedChanged(sender As Object, e As PrintNodeSelectedArgs)
        If e.NewSelectedValue Then
            _AnyChildSelected = True
            _AllChildSelected = FindAllChildSelected()
        Else
            _AnyChildSelected = FindAnyChildSelected()
            _AllChildSelected = False
        End If

    End Sub

    Private Function FindAnyChildSelected() As Boolean
        For Each item As PrintNodeInformation In Children
            If item.Selected Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Function FindAllChildSelected() As Boolean
        For Each item As PrintNodeInformation In Children
            If Not item.Selected Then
                Return False
            End If
        Next
        Return True
    End Function

#End Region

End Class
