' Wraps one candidate heat-exchanger network produced by a retrofit change, together with its
' comparison results and its selection flags. The three-argument constructor chains to the
' parameterless one, so results start as an empty DesignComparisonsResults and every flag starts
' false, then it records the network, the kind of change and the id of the changed exchanger.
' Setting IsSelected raises PropertyChanged so bound views refresh. Dispose releases the wrapped
' network only when the option is neither selected, the base network nor the reference network, so
' a network still shown or compared outlives its option.
#Region "Imports"
Imports System.ComponentModel
Imports GalviNor.Util
#End Region 'Imports

Namespace HeatExchange.PinchII.Model

    Public Class RetrofitOption
        Implements INotifyPropertyChanged
        Implements IDisposable

#Region "Events"

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region 'Events

#Region "Properties"

        Private Const PROPERTY_IS_SELECTED As String = "IsSelected"

        Private _IsSelected As Boolean
        ''' <summary>
        ''' Gets or sets a value indicating whether this option is selected.
        ''' </summary>
        ''' <remarks></remarks>
        Public Property IsSelected As Boolean
            Get
                Return _IsSelected
            End Get
            Set(ByVal value As Boolean)
                _IsSelected = value
                ' Raised on every assignment, even when the value is unchanged.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_IS_SELECTED))
            End Set
        End Property

        Public Property IsBaseNetwork As Boolean

        Public Property IsReferenceNetwork As Boolean

        Public Property ModifiedOrAddedHxId As Guid

        Private _NetworkResults As DesignComparisonsResults
        Public Property NetworkResults As DesignComparisonsResults
            Get
                Return _NetworkResults
            End Get
            Set(ByVal value As DesignComparisonsResults)
                _NetworkResults = value
            End Set
        End Property

        Public Property RetrofitChange As RetrofitChanges

        Public Property RetrofitNetwork As ADesignNetwork

#End Region 'Properties

#Region "Constructors"

        Public Sub New()
            _NetworkResults = New DesignComparisonsResults()
            _IsSelected = False
            _IsBaseNetwork = False
            _IsReferenceNetwork = False
        End Sub

        Public Sub New(ByVal network As ADesignNetwork, ByVal change As RetrofitChanges, ByVal changedHxId As Guid)
            ' Chaining first guarantees NetworkResults is never Nothing on a freshly built option.
            Me.New()
            _RetrofitNetwork = network
            _RetrofitChange = change
            _ModifiedOrAddedHxId = changedHxId
            IsBaseNetwork = False
            _IsReferenceNetwork = False
        End Sub

#End Region 'Constructors

#Region "Methods"

#Region "Publics"

        ''' <summary>
        ''' Determines whether the current instance has a valid network.
        ''' </summary>
        ''' <returns>Boolean.</returns>
        ''' <remarks></remarks>
        Public Function IsValidRetrofitNetwork() As Boolean
            ' Checked first so the NetworkResults reads below are skipped after Dispose, which
            ' clears both references and so yields False here.
            If (Me.RetrofitNetwork Is Nothing) Then
                Return False
            Else
                ' Only economic mode needs costs: utility cost, capital cost and total area in
                ' square metres must all pass AreValidNumbers; any other mode accepts any non-null
                ' network.
                If Me.RetrofitNetwork.OptimizationMode = OptimizationMode.enumOptimizationMode.Economic Then
                    If UtilModule.AreValidNumbers(
                        Me.NetworkResults.UtilityCost,
                        Me.NetworkResults.CapitalCost,
                        Me.NetworkResults.TotalArea.Value(Units.Surface.Unit.SquareMetre)) = False Then Return False
                End If

                Return True
            End If
        End Function

#End Region 'Publics

#End Region 'Methods

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' disposedValue makes repeated Dispose calls no-ops.
            If Not Me.disposedValue Then
                If disposing Then
                    If (Me.RetrofitNetwork IsNot Nothing) Then
                        ' Example: a selected option keeps its network alive; an unselected,
                        ' non-base, non-reference one disposes it.
                        If (Not Me.IsSelected And Not Me.IsBaseNetwork And Not Me.IsReferenceNetwork) Then
                            Me.RetrofitNetwork.Dispose()
                        End If
                    End If
                    ' Dropping the handlers stops subscribers from keeping this object reachable.
                    PropertyChangedEvent = Nothing

                End If
                ' Cleared whether or not disposing is true, so the option no longer exposes the
                ' network or its results.
                Me.RetrofitNetwork = Nothing
                Me._NetworkResults = Nothing
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

End Namespace
