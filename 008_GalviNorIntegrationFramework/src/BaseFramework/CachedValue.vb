' Stores one value per function name and object name, tagged with the object's hash code at store
' time. GetValue returns the stored value only while the caller's current hash code matches, so an
' object whose hash has changed reads as a miss. Callers store results with SetValue and drop
' entries with Remove.
Namespace BaseFramework
    <CLSCompliant(True)> Public Class CachedValue(Of T)
        Private marrValues As Hashtable = Nothing

        Public Sub New()
            marrValues = New Hashtable()
        End Sub

        Public Sub SetValue(ByVal FunctionName As String, ByVal ObjectName As String, ByVal ObjectHashCode As Integer, ByVal Value As T)
            Dim CacheValue As New structCacheValue(FunctionName, ObjectName, ObjectHashCode, Value)
            ' The key is the two names joined together, so "Area" and "Pump1" give "AreaPump1".
            ' Storing again under the same key replaces the old entry.
            Dim Key As String = FunctionName & ObjectName

            If marrValues.ContainsKey(Key) Then marrValues.Remove(Key)
            marrValues.Add(Key, CacheValue)
        End Sub

        Public Function GetValue(ByVal FunctionName As String, ByVal ObjectName As String, ByVal ObjectHashCode As Integer) As T
            Dim Key As String = FunctionName & ObjectName

            If Not marrValues.ContainsKey(Key) Then
                ' A missing key, or a hash mismatch below, returns the default of T (Nothing or
                ' zero). The caller can't tell this apart from a stored default value.
                Return Nothing
            Else
                Dim CacheValue As structCacheValue = CType(marrValues(Key), structCacheValue)

                If CacheValue.HashCode = ObjectHashCode Then
                    Return CacheValue.Value
                Else
                    Return Nothing
                End If
            End If
        End Function

        ''' <summary>
        ''' Returns a new list of copies of the structures, in the Hashtable's order rather than
        ''' insertion order.
        ''' </summary>
        Public Function Values() As ICollection(Of structCacheValue)
            Dim List As ICollection(Of structCacheValue) = New List(Of structCacheValue)
            Dim CacheValue As structCacheValue

            For Each Key As String In marrValues.Keys
                CacheValue = CType(marrValues(Key), structCacheValue)
                List.Add(CacheValue)
            Next

            Return List
        End Function

        Public Sub Remove(ByVal FunctionName As String, ByVal ObjectName As String)
            Dim Key As String = FunctionName & ObjectName

            If marrValues.ContainsKey(Key) Then marrValues.Remove(Key)
        End Sub

        Public Structure structCacheValue
            Public ObjectName As String
            Public FunctionName As String
            Public HashCode As Integer
            Public Value As T

            Public Sub New(ByVal FName As String, ByVal OName As String, ByVal OHash As Integer, ByVal TValue As T)
                ObjectName = OName
                FunctionName = FName
                HashCode = OHash
                Value = TValue
            End Sub
        End Structure
    End Class
End Namespace
