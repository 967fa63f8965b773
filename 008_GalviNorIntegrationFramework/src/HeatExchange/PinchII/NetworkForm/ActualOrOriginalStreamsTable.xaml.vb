Imports System.Windows
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Partial Public Class ActualOrOriginalStreamsTable
    Implements INetworkView
#Region "Member variables"

    Private _DisposedValue As Boolean ' To detect redundant calls of IDisposable

#End Region 'Member variables

#Region "Constructors"

    ''' <summary>
    ''' The network tables are required. Both are checked before InitializeComponent, so a null
    ''' throws before any UI is built.
    ''' </summary>
    Public Sub New(ByVal originalTable As IStreamsTable, actualTable As IStreamsTable)
        If originalTable Is Nothing OrElse actualTable Is Nothing Then Throw New ArgumentNullException
        InitializeComponent()

        actualTableHoster.Content = actualTable
        originalTableHoster.Content = originalTable

        ' Decide which radio button is checked By default
        ' If there are no temperature flexibilities, then display only one table
        Dim hasTempFlexibility As Boolean = False
        ' The Original/Actual choice only matters when a stream can shift in temperature.
        ' Flexibilities are read from the original table, and only when the actual table has a
        ' network.
        If actualTable.Network IsNot Nothing Then
            For Each streamGroup In originalTable.GetStreams
                ' A flexibility counts only when it is a valid number and is non-zero in Celsius.
                ' Invalid or zero values leave the toggle hidden.
                If GalviNor.Units.UnitUtil.IsValidNumber(streamGroup.TemperatureFlexibility) AndAlso streamGroup.TemperatureFlexibility.Value(GalviNor.Units.Temperature.Unit.Celsius) <> 0 Then
                    hasTempFlexibility = True
                    Exit For
                End If
            Next
        End If
        ' With no flexibility, one table is fixed: the original one if the actual table has no
        ' network, otherwise the actual one. The radio buttons are then collapsed.
        If Not hasTempFlexibility Then
            If actualTable.Network Is Nothing Then
                rbOriginal.IsChecked = True
            Else
                rbActual.IsChecked = True
            End If
            streamsDisplayPanel.Visibility = Visibility.Collapsed
        End If

        ' Setting IsChecked to a value it already holds raises no Checked event, so the
        ' visibilities are applied explicitly here once both hosters hold content.
        HandleRadioButtonCheckChanged(Nothing, Nothing)
    End Sub
#End Region 'Constructors

#Region "Methods"

    ''' <summary>
    ''' Adds event handlers for this class
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
        RemoveEventHandlers()

    End Sub 'AddEventHandlers

    ''' <summary>
    ''' Disposes this instance.
    ''' </summary>
    ''' <param name="disposing">The disposing.</param>
    ''' <remarks></remarks>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Hosted tables are owned by this control and disposed with it. The hosters are cleared so
        ' nothing is shown after disposal.
        If Not Me._DisposedValue Then
            If disposing Then

                If TypeOf actualTableHoster.Content Is IDisposable Then
                    DirectCast(actualTableHoster.Content, IDisposable).Dispose()
                End If
                actualTableHoster.Content = Nothing
                actualTableHoster = Nothing

                If TypeOf originalTableHoster.Content Is IDisposable Then
                    DirectCast(originalTableHoster.Content, IDisposable).Dispose()
                End If
                originalTableHoster.Content = Nothing
                originalTableHoster = Nothing

            End If

            RemoveEventHandlers()
        End If
        ' Marked as disposed even when disposing is False, so later calls do nothing.
        Me._DisposedValue = True
    End Sub

    ''' <summary>
    ''' Disposes this instance.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Removes the event handlers for this instance.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers

    End Sub

    Private Sub HandleRadioButtonCheckChanged(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Checked fires from the XAML default while InitializeComponent runs, and this can also
        ' happen after Dispose. Both hosters must exist before visibilities are set.
        If actualTableHoster Is Nothing OrElse originalTableHoster Is Nothing Then Return
        ' IsChecked is a nullable Boolean, and an unset value is treated as False, which shows the
        ' original table.
        If rbActual.IsChecked Then
            actualTableHoster.Visibility = Visibility.Visible
            originalTableHoster.Visibility = Visibility.Collapsed
        Else
            actualTableHoster.Visibility = Visibility.Collapsed
            originalTableHoster.Visibility = Visibility.Visible
        End If
    End Sub


#End Region 'Methods

End Class
End Namespace
