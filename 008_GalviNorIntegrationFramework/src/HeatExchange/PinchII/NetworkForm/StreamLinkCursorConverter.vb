' Chooses the mouse cursor shown over a stream link while an item is being added to a design
' network. Convert sorts the bound values by type, falls back to the arrow unless the Boolean flag
' is True and both a stream and a network are present, and then checks the stream's label
' connector and stream group. From these checks it picks either a cursor specific to the addition
' type or the unavailable cursor. Cursors are built once from embedded .cur resources in
' LoadCursor and kept in a shared cache that StreamNodeCursorConverter also uses.
Imports System.Globalization
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Input
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam

Namespace HeatExchange.PinchII.NetworkForm
    Public Class StreamLinkCursorConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Keyed by the pack URI string and shared by all instances and by
        ''' StreamNodeCursorConverter; entries are added but not removed here.
        ''' </summary>
        Private Shared ReadOnly _cursorCache As New System.Collections.Generic.Dictionary(Of String, System.Windows.Input.Cursor)()

        Public Function Convert(values() As Object, targetType As Type,
                                                                parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            ' Stays False if no Boolean is bound, which makes Convert return the arrow cursor.
            Dim bolEby_ResizingPoint As Boolean
            Dim addType As AdditionType
            Dim network As ADesignNetwork = Nothing
            Dim currentStream As Model.Stream = Nothing
            Dim streamGroupItem As StreamGroup = Nothing


            ' Values are recognised by runtime type, not by position; if two values share a type,
            ' the later one wins.
            For Each newValue As Object In values

                If TypeOf newValue Is Boolean Then
                    bolEby_ResizingPoint = newValue
                ElseIf TypeOf newValue Is AdditionType Then
                    addType = newValue
                ElseIf TypeOf newValue Is ANetwork Then
                    network = newValue
                ElseIf TypeOf newValue Is Model.Stream Then
                    currentStream = newValue
                End If
            Next

            If Not bolEby_ResizingPoint Then Return Cursors.Arrow

            If currentStream Is Nothing Or network Is Nothing Then Return Cursors.Arrow

            ' A stream without a label connector gets the plain arrow, not the unavailable cursor.
            Dim objectConnetor As INetworkItem = network.FindStreamLabelConnectorByStream(currentStream.GUID)
            If objectConnetor Is Nothing Then Return Cursors.Arrow
            ' If the stream group id is not in NetworkItems, streamGroupItem stays Nothing, and
            ' the test below then chooses the unavailable cursor.
            network.NetworkItems.TryGetValue(currentStream.StreamGroupId, streamGroupItem)

            Dim filename As Uri
            ' A specific cursor is possible only when the network has an environment item before
            ' the stream or the stream is a bypass, and the stream group was found; every other
            ' case falls through to the unavailable cursor.
            If (network.ContainsEnvironmentBefore(currentStream) OrElse currentStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Bypass) AndAlso Not streamGroupItem Is Nothing Then
                ' Every addition case runs the same three checks in order: the connector must be
                ' an ExchangerConnector, no exchanger may already be attached to it, and the
                ' stream group must be on the required side. The first failed check picks the
                ' unavailable cursor.
                Select Case addType
                    Case AdditionType.Cooler
                        If Not TypeOf objectConnetor Is ExchangerConnector Then
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
                        ElseIf Not network.FindExchangerByExchangerConnector(objectConnetor.GUID) Is Nothing Then
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
                        ElseIf CType(streamGroupItem, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Or CType(streamGroupItem, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Undefined Then
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
                        Else
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Cooler.cur")
                        End If
                    Case AdditionType.Heater
                        If Not TypeOf objectConnetor Is ExchangerConnector Then
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
                        ElseIf Not network.FindExchangerByExchangerConnector(objectConnetor.GUID) Is Nothing Then
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
                        ElseIf CType(streamGroupItem, PinchStream).IsHotColdOrUndefined <> HeatExchange.Stream.HotColdOrUndefined.Cold Then
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
                        Else
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Heater.cur")
                        End If
                    Case AdditionType.EnergyGain
                        If Not TypeOf objectConnetor Is ExchangerConnector Then
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
                        ElseIf Not network.FindExchangerByExchangerConnector(objectConnetor.GUID) Is Nothing Then
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
                        ElseIf CType(streamGroupItem, PinchStream).IsHotColdOrUndefined <> HeatExchange.Stream.HotColdOrUndefined.Cold Then
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
                        Else
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-EnergyGain.cur")
                        End If
                    Case AdditionType.EnergyLoss
                        If Not TypeOf objectConnetor Is ExchangerConnector Then
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
                        ElseIf Not network.FindExchangerByExchangerConnector(objectConnetor.GUID) Is Nothing Then
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
                        ElseIf CType(streamGroupItem, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Or CType(streamGroupItem, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Undefined Then
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
                        Else
                            filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-EnergyLoss.cur")
                        End If
                    ' Addition types without a case here, Split among them, get the arrow rather
                    ' than the unavailable cursor.
                    Case Else
                        Return Cursors.Arrow
                End Select

            Else
                filename = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
            End If

            Return LoadCursor(filename)

        End Function

        ''' <summary>
        ''' A Cursor is loaded from the embedded .cur resource once per file and then reused, here
        ''' and by the other cursor converters.
        ''' </summary>
        Friend Shared Function LoadCursor(ByVal filename As Uri) As System.Windows.Input.Cursor
            Dim cachedCursor As System.Windows.Input.Cursor = Nothing
            ' A cache hit skips the resource read, so each .cur file is read once per process.
            If _cursorCache.TryGetValue(filename.OriginalString, cachedCursor) Then Return cachedCursor
            Dim iStream As System.Windows.Resources.StreamResourceInfo = System.Windows.Application.GetResourceStream(filename)
            ' The Cursor is built while the resource stream is open; the Using block then closes
            ' the stream.
            Using resourceStream As System.IO.Stream = iStream.Stream
                cachedCursor = New System.Windows.Input.Cursor(resourceStream)
            End Using
            _cursorCache(filename.OriginalString) = cachedCursor
            Return cachedCursor
        End Function

        ''' <summary>
        ''' The converter works one way only; ConvertBack returns Nothing.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class
End Namespace
