Namespace BaseFramework
    ''' <summary>
    ''' Enumerator of the base lists: it reads the list it is given by index, so a list that changes
    ''' while it is walked is read as it stands.
    ''' </summary>
    Public Class BaseEnumerator(Of T)
        Implements IEnumerator(Of T)

        Private ReadOnly mobjList As IList
        Private mintIndex As Integer = -1

        Public Sub New(ByVal List As IList)
            mobjList = List
        End Sub

        Public ReadOnly Property Current As T Implements IEnumerator(Of T).Current
            Get
                Return CType(mobjList(mintIndex), T)
            End Get
        End Property

        Private ReadOnly Property CurrentObject As Object Implements IEnumerator.Current
            Get
                Return mobjList(mintIndex)
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            mintIndex += 1
            Return mintIndex < mobjList.Count
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            mintIndex = -1
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class
End Namespace
