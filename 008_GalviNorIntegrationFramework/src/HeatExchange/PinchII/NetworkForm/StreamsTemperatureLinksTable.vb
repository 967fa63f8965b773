' Shows the temperature links of a design network in a two-column grid bound to each link's FromId
' and ToId; IsReadOnly passes through to the grid, and Dispose detaches the grid from the link
' list.
Imports System.Windows.Controls
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' The temperature links of a design network (the stream whose outlet gives another's inlet),
    ''' one row per link.
    ''' </summary>
    Public Class StreamsTemperatureLinksTable
        Inherits UserControl
        Implements IDisposable

        Private ReadOnly _Grid As DataGrid

        Public Sub New(ByVal network As ANetwork)
            ' Columns are defined by hand and new rows can't be added, so only the links already
            ' in the network appear.
            _Grid = New DataGrid With {.AutoGenerateColumns = False, .CanUserAddRows = False}
            _Grid.Columns.Add(New DataGridTextColumn With {.Header = "From", .Binding = New Binding("FromId")})
            _Grid.Columns.Add(New DataGridTextColumn With {.Header = "To", .Binding = New Binding("ToId")})
            ' Any other kind of network leaves ItemsSource unset, so the grid stays empty.
            Dim designNetwork As ADesignNetwork = TryCast(network, ADesignNetwork)
            If designNetwork IsNot Nothing Then _Grid.ItemsSource = designNetwork.StreamsTemperatureLinks
            Content = _Grid
        End Sub

        Public Property IsReadOnly As Boolean
            Get
                Return _Grid.IsReadOnly
            End Get
            Set(value As Boolean)
                _Grid.IsReadOnly = value
            End Set
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Clearing ItemsSource releases the grid's hold on the network's link collection.
            _Grid.ItemsSource = Nothing
        End Sub

    End Class

End Namespace
