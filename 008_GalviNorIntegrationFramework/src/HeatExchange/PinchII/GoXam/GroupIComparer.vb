' Sorts the diagram nodes of stream groups by reading each node's Data and casting it to both
' ProcessStreamGroup and EffluentStreamGroup, so the branch taken depends on which casts succeed
' for the pair. Effluent groups rank ahead of process groups, and same-kind pairs rank by side and
' then by ascending CreationTime. SideRank turns a side into a number so the process branch can
' order Hot, Undefined and Cold with a single comparison.
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Layout
Imports Northwoods.GoXam.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace HeatExchange.PinchII.GoXam

    ''' <summary>
    ''' Orders stream-group nodes by their data: hot before cold, then by creation time, and
    ''' effluent groups ahead of process groups.
    ''' </summary>
    Public Class GroupIComparer
        Implements IComparer(Of StreamGroupNode(Of Model.StreamGroup))
        ''' <summary>
        ''' x and y must not be Nothing, because Data is read from both before any check; Data that
        ''' matches neither group type just leaves both casts as Nothing.
        ''' </summary>
        Public Function Compare(x As StreamGroupNode(Of Model.StreamGroup), y As StreamGroupNode(Of Model.StreamGroup)) As Integer Implements IComparer(Of StreamGroupNode(Of Model.StreamGroup)).Compare
            Dim groupi As ProcessStreamGroup = Nothing
            Dim eGroupi As EffluentStreamGroup = Nothing

            Dim groupj As ProcessStreamGroup = Nothing
            Dim eGroupj As EffluentStreamGroup = Nothing

            eGroupi = TryCast(x.Data, EffluentStreamGroup)
            groupi = TryCast(x.Data, ProcessStreamGroup)

            eGroupj = TryCast(y.Data, EffluentStreamGroup)
            groupj = TryCast(y.Data, ProcessStreamGroup)

            ' Both process groups. Hot sorts before Undefined and Undefined before Cold; when both
            ' share a side, the earlier CreationTime sorts first.
            If groupi IsNot Nothing And groupj IsNot Nothing Then


                If SideRank(groupi.IsHotColdOrUndefined) < SideRank(groupj.IsHotColdOrUndefined) Then
                    Return -1
                ElseIf SideRank(groupi.IsHotColdOrUndefined) > SideRank(groupj.IsHotColdOrUndefined) Then
                    Return 1
                Else

                    ' A later CreationTime returns 1, so older groups come first within one side;
                    ' equal times give 0.
                    If groupi.CreationTime > groupj.CreationTime Then
                        Return 1
                    ElseIf groupj.CreationTime > groupi.CreationTime Then
                        Return -1
                    Else
                        Return 0
                    End If

                End If
            ElseIf eGroupi IsNot Nothing And eGroupj IsNot Nothing Then

                ' Only a Hot/Cold pair decides here; a same-side pair, or any pair with an
                ' Undefined side, falls through to CreationTime, so Hot against Undefined is
                ' ordered by time alone.
                If eGroupi.IsHotColdOrUndefined = HotColdOrUndefined.Hot And eGroupj.IsHotColdOrUndefined = HotColdOrUndefined.Cold Then
                    Return -1
                ElseIf eGroupi.IsHotColdOrUndefined = HotColdOrUndefined.Cold And eGroupj.IsHotColdOrUndefined = HotColdOrUndefined.Hot Then
                    Return 1
                Else

                    If eGroupi.CreationTime > eGroupj.CreationTime Then
                        Return 1
                    ElseIf eGroupj.CreationTime > eGroupi.CreationTime Then
                        Return -1
                    Else
                        Return 0
                    End If

                End If
            ElseIf eGroupi IsNot Nothing And groupj IsNot Nothing Then
                ' Mixed pairs put the effluent group first whichever argument holds it, so
                ' swapping x and y flips the sign.
                Return -1
            ElseIf groupi IsNot Nothing And eGroupj IsNot Nothing Then
                Return 1
            Else
                ' Reached when either node's Data is neither group type; such a node compares
                ' equal to every other node.
                Return 0
            End If

        End Function

        ''' <summary>
        ''' Maps Hot to 0, Cold to 2, and Undefined or any other value to 1; for example, Hot
        ''' against Cold gives 0 &lt; 2, so Compare returns -1.
        ''' </summary>
        Private Shared Function SideRank(side As HotColdOrUndefined) As Integer
            Select Case side
                Case HotColdOrUndefined.Hot
                    Return 0
                Case HotColdOrUndefined.Cold
                    Return 2
                Case Else
                    Return 1
            End Select
        End Function
    End Class

End Namespace
