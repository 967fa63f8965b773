Imports System.Collections.Generic

Namespace HeatExchange.PinchII.Model
    'Compare Streams by Streamgroup Number (Dynamic let's user define it)
    Public Class StreamComparer
        Implements IComparer(Of IStreamGroupItem)

        ''' <summary>
        ''' Used only to walk each stream's chain backwards.
        ''' </summary>
        Private _Network As ADesignNetwork

        ''' <summary>
        ''' Checked here so Compare never has to test the network.
        ''' </summary>
        Public Sub New(network As ADesignNetwork)
            If network Is Nothing Then
                Throw New ArgumentNullException("network can't be null")
            End If
            _Network = network
        End Sub


        'Updated the algorithm to be more robust. Before, it was looking for the connected unit, which is not necessarily present.
        Public Function Compare(x As IStreamGroupItem, y As IStreamGroupItem) As Integer Implements IComparer(Of IStreamGroupItem).Compare
            ' Items that are not Stream sort after every Stream and tie with each other.
            Dim s1 As Stream = TryCast(x, Stream)
            Dim s2 As Stream = TryCast(y, Stream)
            If s1 Is Nothing And s2 IsNot Nothing Then
                Return 1
            ElseIf s1 IsNot Nothing And s2 Is Nothing Then
                Return -1
            ElseIf s1 Is Nothing And s2 Is Nothing Then
                Return 0
            Else
                ' Streams without a group sort after grouped streams and tie with each other.
                If s1.StreamGroupId = Guid.Empty And s2.StreamGroupId <> Guid.Empty Then
                    Return 1
                ElseIf s1.StreamGroupId <> Guid.Empty And s2.StreamGroupId = Guid.Empty Then
                    Return -1
                ElseIf s1.StreamGroupId = Guid.Empty And s2.StreamGroupId = Guid.Empty Then
                    Return 0
                Else
                    ' The index is the stream's depth in its chain: 1 for a stream with no
                    ' previous stream, 3 for one two steps after it. Only the first previous
                    ' stream is followed when there are several.
                    Dim x_index As Integer = 0
                    Dim y_index As Integer = 0
                    Dim previous_streams As List(Of Stream) = Nothing
                    Dim current_stream As Stream = s1

                    'calculate the index for the hotStream
                    Do
                        x_index += 1
                        previous_streams = _Network.FindPreviousStreams(current_stream)
                        'For example, when u is source, previous_streams contain 0 elements
                        If previous_streams.Count > 0 Then current_stream = previous_streams(0)
                    Loop While previous_streams.Count > 0

                    'calculate the index for the coldStream
                    current_stream = s2
                    Do
                        y_index += 1
                        previous_streams = _Network.FindPreviousStreams(current_stream)
                        'For example, when u is source, previous_streams contain 0 elements
                        If previous_streams.Count > 0 Then current_stream = previous_streams(0)
                    Loop While previous_streams.Count > 0

                    ' Earlier positions sort first. Group IDs are not compared, so streams of
                    ' different groups at the same depth tie.
                    Return x_index.CompareTo(y_index)
                End If
            End If
        End Function

    End Class
End Namespace
