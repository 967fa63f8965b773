' Tracks the status of three separate actions (optimizing, searching and validating) and notifies
' bound listeners when any of them changes. Each property setter ignores a value equal to the
' current one, otherwise stores it and raises PropertyChanged with its own name. The constructor
' and ResetStatus set all three statuses to NotDone.
Imports System.ComponentModel

Namespace HeatExchange.PinchII.NetworkWizard

	Public Class ProgressBarStatus
		Implements INotifyPropertyChanged

#Region " Properties "

		Private _OptimizingStatus As ActionStatus
		''' <summary>
		''' Gets or sets the status value.
		''' </summary>
		Public Property OptimizingStatus() As ActionStatus
			Set(ByVal value As ActionStatus)
				' Assigning the current value returns early, so repeated identical updates raise
				' no change event.
				If _OptimizingStatus = value Then Return
				_OptimizingStatus = value
				RaisePropertyChanged("OptimizingStatus")
			End Set
			Get
				Return _OptimizingStatus
			End Get
		End Property

		Private _SearchingStatus As ActionStatus
		''' <summary>
		''' Gets or sets the status value.
		''' </summary>
		Public Property SearchingStatus() As ActionStatus
			Set(ByVal value As ActionStatus)
				If _SearchingStatus = value Then Return
				_SearchingStatus = value
				RaisePropertyChanged("SearchingStatus")
			End Set
			Get
				Return _SearchingStatus
			End Get
		End Property

		Private _ValidatingStatus As ActionStatus
		''' <summary>
		''' Gets or sets the status value.
		''' </summary>
		Public Property ValidatingStatus() As ActionStatus
			Set(ByVal value As ActionStatus)
				If _ValidatingStatus = value Then Return
				_ValidatingStatus = value
				RaisePropertyChanged("ValidatingStatus")
			End Set
			Get
				Return _ValidatingStatus
			End Get
		End Property

#End Region

		Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

		''' <summary>
		''' Notifies property change.
		''' </summary>
		Private Sub RaisePropertyChanged(ByVal propertyName As String)
			' The name passed must match the property name exactly, because listeners match the
			' notification by that string.
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End Sub

#Region " Constructors "

		Public Sub New()
			' A new instance starts with all three statuses at NotDone.
			ResetStatus()
		End Sub

#End Region

		''' <summary>
		''' Each status is set through its property, so every status that was not already NotDone
		''' raises its own change notification.
		''' </summary>
		Public Sub ResetStatus()
			OptimizingStatus = ActionStatus.NotDone
			SearchingStatus = ActionStatus.NotDone
			ValidatingStatus = ActionStatus.NotDone
		End Sub
	End Class

End Namespace
