<System.CLSCompliant(True)> _
Public Class BaseEnumerator(Of T)
    Implements IEnumerator(Of T)

    Protected marrList As List(Of T)
    Protected mintIndex As Integer
#Region " Constructors "
    ''' <summary>
    ''' Initializes the marrList arraylist where the target objects are stored 
    ''' and calls the Reset method
    ''' </summary>
    ''' <param name="List"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal List As List(Of T))
        MyBase.New()
        ' Keeps a reference to the caller's list rather than a copy.
        marrList = List
        Reset()
    End Sub

    ''' <summary>
    ''' Initializes the marrList arraylist where the target objects are stored 
    ''' and calls the Reset method
    ''' </summary>
    ''' <param name="List"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal List As List(Of Object))
        MyBase.New()
        Dim intCnt As Integer
        ' Each element is cast to T, and one that cannot be converted throws InvalidCastException.
        marrList = New List(Of T)
        For intCnt = 0 To List.Count - 1
            marrList.Add(CType(List(intCnt), T))
        Next
        Reset()
    End Sub

    Public Sub New(ByVal list As IList(Of T))
        MyBase.New()
        ' Copies the items, so later changes to the source list are not seen.
        marrList = New List(Of T)
        For Each itm As T In list
            marrList.Add(itm)
        Next
        Reset()
    End Sub

#End Region

#Region " IEnumerator Implementation "

#Region " Properties "

    ''' <summary>
    ''' ensures the index pointer is correctly adjusted for the placement of the next element
    ''' after the calling of reset property in the class. Current indexed in marrList(intIndex)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Current() As T Implements IEnumerator(Of T).Current
        Get
            ' Reading Current before the first MoveNext (index -1) or after the last one throws
            ' ArgumentOutOfRangeException.
            Return marrList(mintIndex)
        End Get
    End Property

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property Current1() As Object Implements System.Collections.IEnumerator.Current
        Get
            Return marrList(mintIndex)
        End Get
    End Property

#End Region

#Region " Functions "

    ''' <summary>
    ''' take the index of the element to be retrieved from the collection by the 
    ''' Current property and deter be manually handled internally.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>this will move the index pointer Cell (member) to the next element in the 
    ''' collection</remarks>
    Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
        mintIndex += 1  ' get the next object in the list
        ' Once past the end, every further call keeps returning False until Reset.
        If mintIndex < marrList.Count Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' This will set the index to the element before the first 
    ''' element in the collection
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Reset() Implements IEnumerator.Reset
        ' Minus one, so the first MoveNext lands on index 0.
        mintIndex = -1
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Collector Garbage
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Collector Garbage
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

#End Region

End Class
