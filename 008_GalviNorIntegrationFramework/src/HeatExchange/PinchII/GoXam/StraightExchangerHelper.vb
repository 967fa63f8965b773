' Orders heat exchangers for placement. StraightExchangerHelper holds one exchanger's four
' endpoint NodeInfo values, its Index and its flags, and StraightExchangerIComparer sorts these
' holders. When two exchangers share a stream group on exactly one side, it ranks them by that
' side's LevelX and then LevelY. Otherwise it ranks by Index, passing ties to a GroupIComparer
' over the looked-up stream group nodes. While comparing it may also set IsCrossExchanger on its
' first argument, so the flag depends on which pairs the sort compares.
Option Explicit On
Option Strict On
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Collections.Generic
Imports Northwoods.GoXam


Namespace HeatExchange.PinchII.GoXam
    Public Class StraightExchangerHelper

        ''' <summary>
        ''' All properties start at defaults. FromNodeFirst and FromNodeSecond must be set before
        ''' comparing, and ToNodeFirst and ToNodeSecond must be set too when all four From nodes
        ''' have LevelY 0.
        ''' </summary>
        Public Property Index() As Decimal = 0
        Public Property FromNodeFirst() As NodeInfo = Nothing
        Public Property ToNodeFirst() As NodeInfo = Nothing
        Public Property FromNodeSecond() As NodeInfo = Nothing
        Public Property ToNodeSecond() As NodeInfo = Nothing
        Public Property FauxHelper() As Boolean = False
        Public Property IsCrossExchanger() As Boolean = False
        Public Property IsCooler() As Boolean = False
        Public Property IsEnvironment() As Boolean = False
        Public Property IsHeater() As Boolean = False
        Public Property IsTheLast() As Boolean = False

    End Class


    Public Class StraightExchangerIComparer
        Implements System.Collections.Generic.IComparer(Of StraightExchangerHelper)


        ''' <summary>
        ''' Maps a stream group id to its StreamGroupNode; every FromNodeFirst.GroupId reaching the
        ''' Index tie-break must be a key, or the lookup throws KeyNotFoundException.
        ''' </summary>
        Private _streamGroupDico As Dictionary(Of Guid, StreamGroupNode(Of StreamGroup))
        Private _groupIComparer As GroupIComparer
        Sub New(ByVal streamGroupDico As Dictionary(Of Guid, StreamGroupNode(Of StreamGroup)))

            _streamGroupDico = streamGroupDico
            _groupIComparer = New GroupIComparer
        End Sub

        Public Function Compare(ByVal x As StraightExchangerHelper, ByVal y As StraightExchangerHelper) As Integer Implements System.Collections.Generic.IComparer(Of StraightExchangerHelper).Compare

            '#### Start What Group is Up or Down Side
            'If We Compare Two Differeant Group then Check Up Or Down Side 1 Then -1 
            If x.FromNodeFirst.GroupId = y.FromNodeFirst.GroupId And x.FromNodeSecond.GroupId <> y.FromNodeSecond.GroupId Then

                If x.FromNodeFirst.LevelX > y.FromNodeFirst.LevelX Then
                    Return 1
                ElseIf x.FromNodeFirst.LevelX < y.FromNodeFirst.LevelX Then
                    Return -1
                Else
                    Return x.FromNodeFirst.LevelY.CompareTo(y.FromNodeFirst.LevelY)
                End If

            ElseIf x.FromNodeFirst.GroupId = y.FromNodeSecond.GroupId And x.FromNodeSecond.GroupId <> y.FromNodeFirst.GroupId Then

                If x.FromNodeFirst.LevelX > y.FromNodeSecond.LevelX Then
                    Return 1
                ElseIf x.FromNodeFirst.LevelX < y.FromNodeSecond.LevelX Then
                    Return -1
                Else
                    Return x.FromNodeFirst.LevelY.CompareTo(y.FromNodeSecond.LevelY)
                End If

            ElseIf x.FromNodeSecond.GroupId = y.FromNodeFirst.GroupId And x.FromNodeFirst.GroupId <> y.FromNodeSecond.GroupId Then

                If x.FromNodeSecond.LevelX > y.FromNodeFirst.LevelX Then
                    Return 1
                ElseIf x.FromNodeSecond.LevelX < y.FromNodeFirst.LevelX Then
                    Return -1
                Else
                    Return x.FromNodeSecond.LevelY.CompareTo(y.FromNodeFirst.LevelY)
                End If

            ElseIf x.FromNodeSecond.GroupId = y.FromNodeSecond.GroupId And x.FromNodeFirst.GroupId <> y.FromNodeFirst.GroupId Then

                If x.FromNodeSecond.LevelX > y.FromNodeSecond.LevelX Then
                    Return 1
                ElseIf x.FromNodeSecond.LevelX < y.FromNodeSecond.LevelX Then
                    Return -1
                Else
                    Return x.FromNodeSecond.LevelY.CompareTo(y.FromNodeSecond.LevelY)
                End If

            Else

                ' If Both Of Them Are In Same Group Then Check is Cross Exchanger or Not 
                If x.FromNodeFirst.LevelY = 0.0 And x.FromNodeSecond.LevelY = 0.0 And y.FromNodeSecond.LevelY = 0.0 And y.FromNodeFirst.LevelY = 0.0 Then
                    ' Reached when x and y join the same two groups or share none, and all four
                    ' From nodes sit at LevelY 0. With the same group order, x crosses y when its
                    ' first and second ends are ordered oppositely, e.g. From LevelX 2 versus 1
                    ' while ToNodeSecond LevelX is 1 versus 3.
                    If x.FromNodeFirst.GroupId = y.FromNodeFirst.GroupId And x.FromNodeSecond.GroupId = y.FromNodeSecond.GroupId Then

                        ' And binds tighter than Or, so this reads (From greater And To smaller)
                        ' Or (From smaller And To greater); equal LevelX on either side never
                        ' marks a cross.
                        If x.FromNodeFirst.LevelX > y.FromNodeFirst.LevelX And x.ToNodeSecond.LevelX < y.ToNodeSecond.LevelX Or x.FromNodeFirst.LevelX < y.FromNodeFirst.LevelX And x.ToNodeSecond.LevelX > y.ToNodeSecond.LevelX Then


                            x.IsCrossExchanger = True

                        End If


                    ElseIf x.FromNodeFirst.GroupId = y.FromNodeSecond.GroupId And x.FromNodeSecond.GroupId = y.FromNodeFirst.GroupId Then

                        If x.FromNodeFirst.LevelX > y.FromNodeSecond.LevelX And x.ToNodeSecond.LevelX < y.ToNodeFirst.LevelX Or x.FromNodeFirst.LevelX < y.FromNodeSecond.LevelX And x.ToNodeSecond.LevelX > y.ToNodeFirst.LevelX Then

                            x.IsCrossExchanger = True

                        End If

                    End If

                    ' A separate If, not an ElseIf of the block above, so both blocks may test the
                    ' same pair; the flag is only ever set to True here, never cleared.
                    If x.FromNodeSecond.GroupId = y.FromNodeFirst.GroupId And x.FromNodeFirst.GroupId = y.FromNodeSecond.GroupId Then

                        If x.FromNodeSecond.LevelX > y.FromNodeFirst.LevelX And x.ToNodeFirst.LevelX < y.ToNodeSecond.LevelX Or x.FromNodeSecond.LevelX < y.FromNodeFirst.LevelX And x.ToNodeFirst.LevelX > y.ToNodeSecond.LevelX Then

                            x.IsCrossExchanger = True

                        End If

                    ElseIf x.FromNodeSecond.GroupId = y.FromNodeSecond.GroupId And x.FromNodeFirst.GroupId = y.FromNodeFirst.GroupId Then
                        If x.FromNodeSecond.LevelX > y.FromNodeSecond.LevelX And x.ToNodeFirst.LevelX < y.ToNodeFirst.LevelX Or x.FromNodeSecond.LevelX < y.FromNodeSecond.LevelX And x.ToNodeFirst.LevelX > y.ToNodeFirst.LevelX Then

                            x.IsCrossExchanger = True

                        End If

                    End If
                End If


                ' Whether or not a cross was found, the order comes from Index alone, and equal
                ' indexes are ranked by the stream groups of the two FromNodeFirst endpoints.
                If x.Index > y.Index Then
                    Return 1
                ElseIf x.Index < y.Index Then
                    Return -1
                    '  If the exchanger is the in the same level then based on the gourp index
                Else

                    Return _groupIComparer.Compare(_streamGroupDico(x.FromNodeFirst.GroupId), _streamGroupDico(y.FromNodeFirst.GroupId))

                End If

            End If

            '#### End What Group is Up or Down Side

        End Function

    End Class

End Namespace
