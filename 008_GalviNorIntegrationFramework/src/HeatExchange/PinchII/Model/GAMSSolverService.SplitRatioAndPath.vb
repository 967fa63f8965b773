Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Streams
Imports GalviNor.units
Imports GalviNor.Util.Collections
Imports GalviNor.Util.File
Imports System.IO
Imports GAMS
Imports Microsoft.Win32
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Services
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.Model
    Partial Public Class GAMSSolverService
        Implements IDisposable

#Region "modules"

        ''' <summary>
        ''' Returns True when any temperature link in the network targets this group's GUID. A
        ''' missing group counts as not linked.
        ''' </summary>
        Private Function StreamInletIsLinked(ByVal streamGroup As StreamGroup) As Boolean

            If streamGroup Is Nothing Then Return False

            For Each link In _CurrentNetwork.StreamsTemperatureLinks
                If link.ToId = streamGroup.GUID Then Return True
            Next

            Return False

        End Function


        ''' <summary>
        ''' Updates the split ratios for Pinch only
        ''' </summary>
        ''' <param name="streamsAbsoluteRatio"></param>
        ''' <remarks>The dictionary passed in argument normally represents the absolute split ratio of the stream (i.e. related to the 100% stream)
        '''          But Pinch is altering the split ratio into relative split ratio 
        '''Example:  Pinch outputs
        '''Set tv_r(sg,/pdim1/)
        '''/
        '''s10 .pdim1     0.525880170000
        '''s7  .pdim1     0.189943850000
        '''Absolute split ratio s7 should be 10% based on the model
        '''
        ''' </remarks>
        Private Sub UpdateSplitRatio(ByVal streamsAbsoluteRatio As Dictionary(Of Guid, Double))

            Dim firstBranchStream As Stream = Nothing
            Dim parentBranchStream As Stream = Nothing
            Dim previousStreams As List(Of Stream)
            Dim numberAbsoluteRatio As Integer = streamsAbsoluteRatio.Count

            Try

                Dim stream As Stream = Nothing

                ' Clear all split ratios that might have been calculated previously
                For Each id In streamsAbsoluteRatio.Keys

                    If Not _CurrentNetwork.NetworkItems.TryGetValue(id, stream) Then
                        Continue For
                    End If

                    ' Decimal.MaxValue marks a ratio as not set, so values from an earlier solve
                    ' are not mixed with this one.
                    stream.RelativeSplitRatio = Decimal.MaxValue
                    stream.AbsoluteSplitRatio = Decimal.MaxValue

                Next

                ' This empties the caller's dictionary as it goes. Each processed id is removed,
                ' so only ids that never get resolved are left when the method returns.
                While streamsAbsoluteRatio.Count > 0

                    ' This is the count before the pass, compared afterwards to detect that no id
                    ' was processed.
                    numberAbsoluteRatio = streamsAbsoluteRatio.Count

                    For Each id In streamsAbsoluteRatio.Keys


                        ' Ids with no network item are never removed, and they are left for the
                        ' no-progress check to stop on.
                        If Not _CurrentNetwork.NetworkItems.TryGetValue(id, firstBranchStream) Then
                            Continue For
                        End If

                        ' Get stream previous from the first branch.
                        previousStreams = _CurrentNetwork.FindPreviousStreams(firstBranchStream)

                        ' Ensure we are looking at a first branch stream.
                        If previousStreams.Count > 1 Then


                            ' No need to alter relative value for first branch
                            If IsValidNumber(streamsAbsoluteRatio(id)) Then
                                ' The solver's fraction is stored as a percentage, so 0.5 becomes
                                ' an absolute ratio of 50.
                                firstBranchStream.RelativeSplitRatio = 100
                                firstBranchStream.AbsoluteSplitRatio = streamsAbsoluteRatio(id) * 100
                            Else
                                firstBranchStream.RelativeSplitRatio = Decimal.MaxValue
                                firstBranchStream.AbsoluteSplitRatio = Decimal.MaxValue
                            End If


                            ' Removes this absolute ratio from the 
                            ' dictionary since its value was updated.
                            streamsAbsoluteRatio.Remove(id)

                            NetworkBalancingTool.UpdateRelativeSplitRatio(_CurrentNetwork, firstBranchStream)

                            ' Leaving the For Each is required because the id was just removed
                            ' from the dictionary being enumerated. The While loop then starts a
                            ' fresh pass over the remaining keys.
                            Exit For

                        ElseIf previousStreams.Count = 1 Then

                            If previousStreams(0).TrunkBranchOrBypass <> TrunkBranchOrBypass.Trunk Then

                                ' The denominator comes from the first branch stream of the
                                ' preceding stream's group, not from the preceding stream itself.
                                parentBranchStream = GetFirstBranchStream(previousStreams(0))

                                ' Don't try yet to process the stream if its parent has not been updated.
                                If Not IsValidNumber(parentBranchStream.AbsoluteSplitRatio) Then
                                    Continue For
                                End If

                                If IsValidNumber(streamsAbsoluteRatio(id)) Then

                                    If parentBranchStream.AbsoluteSplitRatio = 0 Then
                                        ' Avoid dividing by zero when calculating relative split ratio, since relative split ratio is going to be equal to 0 evertheless
                                        firstBranchStream.RelativeSplitRatio = 0
                                        firstBranchStream.AbsoluteSplitRatio = 0
                                    Else
                                        ' Both ratios are percentages. Example: the solver gives
                                        ' 0.2 and the parent's absolute ratio is 50, so relative =
                                        ' 0.2 * 100 / 50 * 100 = 40 and absolute = 20.
                                        firstBranchStream.RelativeSplitRatio = streamsAbsoluteRatio(id) * 100 / parentBranchStream.AbsoluteSplitRatio * 100
                                        firstBranchStream.AbsoluteSplitRatio = streamsAbsoluteRatio(id) * 100
                                    End If


                                Else
                                    firstBranchStream.RelativeSplitRatio = Decimal.MaxValue
                                    firstBranchStream.AbsoluteSplitRatio = Decimal.MaxValue
                                End If

                                ' Removes this absolute ratio from the 
                                ' dictionary since its value was updated.
                                streamsAbsoluteRatio.Remove(id)

                                NetworkBalancingTool.UpdateRelativeSplitRatio(_CurrentNetwork, firstBranchStream)
                                Exit For
                            Else
                                'Branch from a trunk (and not clone from first branch). This case is mostly related
                                'to one stream branching to a returning line which might be connect to trunk directly
                                If IsValidNumber(streamsAbsoluteRatio(id)) Then
                                    ' The parent is the trunk, which carries the whole stream, so
                                    ' the relative and absolute ratios are the same percentage.
                                    firstBranchStream.RelativeSplitRatio = streamsAbsoluteRatio(id) * 100
                                    firstBranchStream.AbsoluteSplitRatio = streamsAbsoluteRatio(id) * 100
                                Else
                                    firstBranchStream.RelativeSplitRatio = Decimal.MaxValue
                                    firstBranchStream.AbsoluteSplitRatio = Decimal.MaxValue
                                End If

                                ' Removes this absolute ratio from the 
                                ' dictionary since its value was updated.
                                streamsAbsoluteRatio.Remove(id)

                                NetworkBalancingTool.UpdateRelativeSplitRatio(_CurrentNetwork, firstBranchStream)
                                Exit For

                            End If


                        End If

                    Next

                    ' A pass that removed nothing means every remaining id is missing from the
                    ' network or still waiting on its parent. Without this check the While loop
                    ' would never end.
                    If numberAbsoluteRatio = streamsAbsoluteRatio.Count Then
                        'If infinite loop due to an unforeseen exception, we should exit the loop
                        Exit While
                    End If

                End While

            Catch ex As Exception
                Throw
            End Try

        End Sub

        Private Sub VerifyGAMSPath()
            Dim errorlogs As Object
            Dim registryKey As Microsoft.Win32.RegistryKey
            Dim regService As GalviNor.Util.RegistryAccessPoller
            Dim desc As Boolean
            Dim ignoreInstanceList As Boolean = True
            Dim retryCount As Boolean
            Dim hasErrors As Boolean
            Dim subKey As Microsoft.Win32.RegistryKey

            Dim paths() As String

            Dim b1, b2, b3, b4, b5, b6, b7, b8, b9 As Boolean

        End Sub

#End Region

    End Class


End Namespace
