' Part of the ExchangerCurves user control: marks selected pinch points of a two-stream exchanger
' with a heat load of -1, finds an exchanger's position by GUID, and exports or print-previews the
' chart for a curve type. DifferentStreams and MixedStreams both take a point list and exactly two
' streams, and write into the points' Courbe2XHot or Courbe2XCold by matching Courbe2Y against
' stream temperatures. AllStreamPointsDifferents is a yes/no check over the first four points.
' GraphToImagePath and PrintPreview both select a chart from _GraphWrapper by CurveType; the
' export path redraws the form before handing off.
Imports GalviNor.Util

Namespace HeatExchange.PinchII.NetworkForm

    Partial Public Class ExchangerCurves
        Inherits System.Windows.Forms.UserControl
        Implements ICloneable
#Region "Portion Methodes"
        ''' <summary>
        ''' Returns True only when there are at least four points and each neighbouring pair among
        ''' the first four has a different Courbe2Y.
        ''' </summary>
        Private Function AllStreamPointsDifferents(ByVal Points As IEnumerable(Of Model.PinchPoint)) As Boolean
            Try
                ' Fewer than four points returns False, so the indexing below never reaches past
                ' the end.
                If Points.Count < 4 Then
                    Return False
                End If
                ' And evaluates all three tests, and only neighbours are compared, so Y values 30,
                ' 50, 30, 80 give True.
                Return Not Points(0).Courbe2Y = Points(1).Courbe2Y And _
                       Not Points(1).Courbe2Y = Points(2).Courbe2Y And _
                       Not Points(2).Courbe2Y = Points(3).Courbe2Y
            Catch ex As Exception
                ' Any exception is passed to ExceptionAppend and reported as False rather than
                ' rethrown.
                ExceptionAppend(ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Needs two streams and at least four points. At each stream's initial and final
        ''' temperature it sets the other curve's X of the matching point to -1: a cold stream 0
        ''' marks Courbe2XHot and stream 1 marks Courbe2XCold, and a hot stream 0 swaps the two. For
        ''' example, a cold stream 0 running from 50 to 80 with point Y values 30, 50, 80, 100 sets
        ''' Courbe2XHot of points 1 and 2.
        ''' </summary>
        Private Sub DifferentStreams(ByVal arrPinchPoints As IEnumerable(Of Model.PinchPoint), ByVal Streams As IEnumerable(Of Model.PinchStreamInfo))
            ' Only Streams(0).IsColdStream is read; Streams(1) gets the opposite role in either
            ' branch without being checked.
            If Streams(0).IsColdStream Then
                'flux 0 Hot
                If Streams(0).Stream.InitialTemperature = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XHot = New Units.HeatLoad(-1)
                ElseIf Streams(0).Stream.InitialTemperature = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XHot = New Units.HeatLoad(-1)
                ElseIf Streams(0).Stream.InitialTemperature = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XHot = New Units.HeatLoad(-1)
                ElseIf Streams(0).Stream.InitialTemperature = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XHot = New Units.HeatLoad(-1)
                End If
                ' The final temperature is matched by its own chain, so a point equal to both ends
                ' is simply set twice.
                If Streams(0).Stream.FinalTemperature = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XHot = New Units.HeatLoad(-1)
                ElseIf Streams(0).Stream.FinalTemperature = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XHot = New Units.HeatLoad(-1)
                ElseIf Streams(0).Stream.FinalTemperature = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XHot = New Units.HeatLoad(-1)
                ElseIf Streams(0).Stream.FinalTemperature = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XHot = New Units.HeatLoad(-1)
                End If
                'flux 1 cold
                If Streams(1).Stream.InitialTemperature = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XCold = New Units.HeatLoad(-1)
                ElseIf Streams(1).Stream.InitialTemperature = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XCold = New Units.HeatLoad(-1)
                ElseIf Streams(1).Stream.InitialTemperature = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XCold = New Units.HeatLoad(-1)
                ElseIf Streams(1).Stream.InitialTemperature = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XCold = New Units.HeatLoad(-1)
                End If
                If Streams(1).Stream.FinalTemperature = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XCold = New Units.HeatLoad(-1)
                ElseIf Streams(1).Stream.FinalTemperature = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XCold = New Units.HeatLoad(-1)
                ElseIf Streams(1).Stream.FinalTemperature = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XCold = New Units.HeatLoad(-1)
                ElseIf Streams(1).Stream.FinalTemperature = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XCold = New Units.HeatLoad(-1)
                End If
            Else
                'flux 0 cold
                If Streams(0).Stream.InitialTemperature = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XCold = New Units.HeatLoad(-1)
                ElseIf Streams(0).Stream.InitialTemperature = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XCold = New Units.HeatLoad(-1)
                ElseIf Streams(0).Stream.InitialTemperature = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XCold = New Units.HeatLoad(-1)
                ElseIf Streams(0).Stream.InitialTemperature = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XCold = New Units.HeatLoad(-1)
                End If
                If Streams(0).Stream.FinalTemperature = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XCold = New Units.HeatLoad(-1)
                ElseIf Streams(0).Stream.FinalTemperature = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XCold = New Units.HeatLoad(-1)
                ElseIf Streams(0).Stream.FinalTemperature = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XCold = New Units.HeatLoad(-1)
                ElseIf Streams(0).Stream.FinalTemperature = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XCold = New Units.HeatLoad(-1)
                End If
                'flux 1 hot
                If Streams(1).Stream.InitialTemperature = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XHot = New Units.HeatLoad(-1)
                ElseIf Streams(1).Stream.InitialTemperature = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XHot = New Units.HeatLoad(-1)
                ElseIf Streams(1).Stream.InitialTemperature = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XHot = New Units.HeatLoad(-1)
                ElseIf Streams(1).Stream.InitialTemperature = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XHot = New Units.HeatLoad(-1)
                End If
                If Streams(1).Stream.FinalTemperature = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XHot = New Units.HeatLoad(-1)
                ElseIf Streams(1).Stream.FinalTemperature = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XHot = New Units.HeatLoad(-1)
                ElseIf Streams(1).Stream.FinalTemperature = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XHot = New Units.HeatLoad(-1)
                ElseIf Streams(1).Stream.FinalTemperature = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XHot = New Units.HeatLoad(-1)
                End If

            End If

        End Sub
        ''' <summary>
        ''' Works with any number of points but needs two streams. For each stream, it sets that
        ''' stream's own curve X (Cold if cold, else Hot) to -1 on every point whose Y is neither of
        ''' the stream's end temperatures.
        ''' </summary>
        Private Sub MixedStreams(ByVal PinchPointList As IEnumerable(Of Model.PinchPoint), ByVal Streams As IEnumerable(Of Model.PinchStreamInfo))
            For Each Point As Model.PinchPoint In PinchPointList
                ' For example, with a hot stream 0 running from 120 to 60, a point at 100 gets
                ' Courbe2XHot = -1, while points at 120 or 60 are left alone.
                If Not Point.Courbe2Y = Streams(0).Stream.InitialTemperature And Not Point.Courbe2Y = Streams(0).Stream.FinalTemperature Then
                    If Streams(0).IsColdStream Then
                        Point.Courbe2XCold = New Units.HeatLoad(-1)
                    Else
                        Point.Courbe2XHot = New Units.HeatLoad(-1)
                    End If
                End If
                ' Streams(1) is tested separately, so a point away from both streams' ends can be
                ' marked on both sides, or on one side twice.
                If Not Point.Courbe2Y = Streams(1).Stream.InitialTemperature And Not Point.Courbe2Y = Streams(1).Stream.FinalTemperature Then
                    If Streams(1).IsColdStream Then
                        Point.Courbe2XCold = New Units.HeatLoad(-1)
                    Else
                        Point.Courbe2XHot = New Units.HeatLoad(-1)
                    End If
                End If
            Next


        End Sub
#End Region

        ''' <summary>
        ''' Linear search that returns the position of the exchanger whose GUID matches, or -1 when
        ''' _Exchangers is Nothing or has no match.
        ''' </summary>
        Private Function GetIndexOfExchanger(ByVal ExchangerID As System.Guid) As Integer
            Dim _ind As Integer = -1
            If _Exchangers Is Nothing Then Return _ind
            Dim _E As Model.INameAndID
            For _ind = 0 To _Exchangers.Count - 1
                ' CType throws InvalidCastException if an item does not implement INameAndID; no
                ' Try block here catches it.
                _E = CType(_Exchangers.Item(_ind), Model.INameAndID)
                If _E.GUID.Equals(ExchangerID) Then
                    Return _ind
                End If
            Next
            ' Reached only after the loop ends without a match; an empty list also lands here.
            Return -1
        End Function

        ''' <summary>
        ''' Writes the chart for CurveType to an image of the given size and returns the string from
        ''' GraphToImageFile.
        ''' </summary>
        Public Function GraphToImagePath(ByVal Width As Integer, ByVal Height As Integer, ByVal CurveType As BaseFramework.Parser.CurveType) As String
            ' RefreshForm runs before any redraw, so the export uses the control's current state.
            Me.RefreshForm()
            Select Case CurveType
                Case BaseFramework.Parser.CurveType.Composite
                    ' Only Composite and GrandComposite are redrawn here; other curve types are
                    ' exported as they already stand in _GraphWrapper.
                    AffichageCourbecomposite()
                Case BaseFramework.Parser.CurveType.GrandComposite
                    AffichageCourbeGrandeComposite()


            End Select
            ' The same CurveType picks the chart inside the wrapper, so the redraw above and the
            ' exported chart refer to the same curve.
            Return _GraphWrapper.GraphToImageFile(Width, Height, CurveType)
        End Function

        ''' <summary>
        ''' Has the event-handler signature (sender, EventArgs), and both arguments are unused; it
        ''' opens a print preview of the chart chosen by _TypeSelectedGraphic.
        ''' </summary>
        Private Sub PrintPreview(ByVal sender As Object, ByVal e As EventArgs)
            ' Only the four listed curve types open a preview; any other value of
            ' _TypeSelectedGraphic does nothing.
            Select Case _TypeSelectedGraphic
                Case BaseFramework.Parser.CurveType.Composite
                    _GraphWrapper.Item(BaseFramework.Parser.CurveType.Composite).Chart.Printing.PrintPreview()
                Case BaseFramework.Parser.CurveType.GrandComposite
                    _GraphWrapper.Item(BaseFramework.Parser.CurveType.GrandComposite).Chart.Printing.PrintPreview()
                Case BaseFramework.Parser.CurveType.TargetHot
                    _GraphWrapper.Item(BaseFramework.Parser.CurveType.TargetHot).Chart.Printing.PrintPreview()
                Case BaseFramework.Parser.CurveType.TargetCold
                    _GraphWrapper.Item(BaseFramework.Parser.CurveType.TargetCold).Chart.Printing.PrintPreview()


            End Select

        End Sub


    End Class


End Namespace
