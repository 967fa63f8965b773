' Builds a WPF grid over a design network's match constraints. The constructor walks the nested
' table, cold rows then hot cells, and wraps each pair whose two ids both resolve in NetworkItems
' as a MatchConstraintItem. The grid is bound to that list. Each item reads and writes the
' network's table directly, so ticking a box changes the network at once.
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' One cell of the match constraints: whether the hot stream may exchange with the cold stream.
    ''' Changing Allowed writes it into the network's MatchConstraints (cold row, hot column).
    ''' </summary>
    Public Class MatchConstraintItem
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Kept so Allowed goes through the network's MatchConstraints on every read and write
        ''' instead of holding its own copy of the flag.
        ''' </summary>
        Private ReadOnly _Network As ADesignNetwork

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Sub New(ByVal network As ADesignNetwork, ByVal coldStream As PinchStream, ByVal hotStream As PinchStream)
            _Network = network
            Me.ColdStream = coldStream
            Me.HotStream = hotStream
        End Sub

        Public ReadOnly Property ColdStream As PinchStream
        Public ReadOnly Property HotStream As PinchStream

        Public Property Allowed As Boolean
            Get
                ' The table is indexed by cold stream GUID first, then hot stream GUID, the same
                ' order the constructor walks it.
                Return _Network.MatchConstraints(ColdStream.GUID)(HotStream.GUID)
            End Get
            Set(value As Boolean)
                _Network.MatchConstraints(ColdStream.GUID)(HotStream.GUID) = value
                ' Raised after the write so bound views read back the value just stored.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Allowed"))
            End Set
        End Property

    End Class

    ''' <summary>
    ''' The match constraints of a design network, one row per cold / hot pair, with the check box
    ''' that allows or forbids the match.
    ''' </summary>
    Public Class MatchConstraintsTable
        Inherits UserControl

        Public Sub New(ByVal network As ANetwork)
            Dim items As New List(Of MatchConstraintItem)
            ' A network that is Nothing or not an ADesignNetwork gives an empty item list and an
            ' empty grid.
            Dim designNetwork As ADesignNetwork = TryCast(network, ADesignNetwork)
            If designNetwork IsNot Nothing Then
                For Each coldRow In designNetwork.MatchConstraints
                    Dim coldStream As INetworkItem = Nothing
                    ' A row or cell whose id is not found in NetworkItems is skipped, not shown
                    ' with a blank name.
                    If Not designNetwork.NetworkItems.TryGetValue(coldRow.Key, coldStream) Then Continue For
                    For Each hotCell In coldRow.Value
                        Dim hotStream As INetworkItem = Nothing
                        If Not designNetwork.NetworkItems.TryGetValue(hotCell.Key, hotStream) Then Continue For
                        items.Add(New MatchConstraintItem(designNetwork, TryCast(coldStream, PinchStream), TryCast(hotStream, PinchStream)))
                    Next
                Next
            End If

            ' The grid is read-only when the network is Nothing or locked.
            Dim grid As New DataGrid With {.AutoGenerateColumns = False, .CanUserAddRows = False, .ItemsSource = items,
                                           .IsReadOnly = network Is Nothing OrElse network.IsLocked}
            grid.Columns.Add(New DataGridTextColumn With {.Header = "Cold stream", .Binding = New Binding("ColdStream.Name"), .IsReadOnly = True})
            grid.Columns.Add(New DataGridTextColumn With {.Header = "Hot stream", .Binding = New Binding("HotStream.Name"), .IsReadOnly = True})
            ' This is the only editable column, and toggling it calls the Allowed setter, which
            ' writes to the network.
            grid.Columns.Add(New DataGridCheckBoxColumn With {.Header = "Allowed", .Binding = New Binding("Allowed")})
            Content = grid
        End Sub

    End Class

End Namespace
