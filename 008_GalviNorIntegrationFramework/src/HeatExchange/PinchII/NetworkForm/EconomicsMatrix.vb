Imports System.ComponentModel
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports MatrixLib.Matrix

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' One hot / cold match of the economics matrix and the capital cost law chosen for it.
    ''' </summary>
    Public Class EconomicsMatrixItem
        Implements INotifyPropertyChanged

        Private _CapitalCost As CapitalCost

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Property ColdStream As PinchStream
        Public Property HotStream As PinchStream

        Public Property CapitalCost As CapitalCost
            Get
                Return _CapitalCost
            End Get
            Set(value As CapitalCost)
                _CapitalCost = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CapitalCost"))
            End Set
        End Property

    End Class

    ''' <summary>
    ''' The cells of the economics matrix, one per match of EconomicsTool.GetEconomicsMatrixItems.
    ''' </summary>
    Public Class EconomicsMatrix
        Implements IDisposable

        Private _MatrixItems As List(Of MatrixItemBase)

        Public Sub New(ByVal items As IEnumerable(Of EconomicsMatrixItem))
            _MatrixItems = New List(Of MatrixItemBase)
            For Each item As EconomicsMatrixItem In items
                _MatrixItems.Add(New MatrixCellItem(item))
            Next
        End Sub

        Public ReadOnly Property MatrixItems As IEnumerable(Of MatrixItemBase)
            Get
                Return _MatrixItems
            End Get
        End Property

        ''' <summary>
        ''' Gives each cell the law its match now has; a match left without a law gets defaultCapitalCost.
        ''' </summary>
        Public Sub Synchronise(ByVal items As IEnumerable(Of EconomicsMatrixItem), ByVal defaultCapitalCost As CapitalCost)
            For Each cell As MatrixCellItem In _MatrixItems.OfType(Of MatrixCellItem)()
                Dim cellItem As EconomicsMatrixItem = DirectCast(cell.Value, EconomicsMatrixItem)
                Dim match As EconomicsMatrixItem = items.FirstOrDefault(Function(i) i.ColdStream Is cellItem.ColdStream AndAlso i.HotStream Is cellItem.HotStream)
                If match IsNot Nothing AndAlso match.CapitalCost IsNot Nothing Then
                    cellItem.CapitalCost = match.CapitalCost
                Else
                    cellItem.CapitalCost = defaultCapitalCost
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _MatrixItems.Clear()
        End Sub

    End Class

End Namespace
