''' <summary>
''' The copy, comparison and hash rules that CustomList and CustomObservableCollection share.
''' </summary>
Friend Module ContentRules

    ''' <summary>
    ''' An ICloneable item is cloned; any other item goes into the copy as it is.
    ''' </summary>
    Friend Function CopyOf(Of T)(ByVal element As T) As T
        If TypeOf element Is ICloneable Then
            Return DirectCast(DirectCast(element, ICloneable).Clone, T)
        End If
        Return element
    End Function

    ''' <summary>
    ''' Equal when the items are equal one by one, in the same order.
    ''' </summary>
    Friend Function SameItems(Of T)(ByVal items As IList(Of T), ByVal other As IList(Of T)) As Boolean
        If Not items.Count.Equals(other.Count) Then
            Return False
        End If
        For index = 0 To items.Count - 1
            If Not Object.Equals(items(index), other(index)) Then
                Return False
            End If
        Next
        Return True
    End Function

    Friend Function ItemsHashCode(Of T)(ByVal items As IEnumerable(Of T)) As Integer
        Dim HashCode As Integer = 0
        For Each element In items
            If element IsNot Nothing Then
                HashCode = HashCode Xor element.GetHashCode()
            End If
        Next
        Return HashCode
    End Function

End Module
