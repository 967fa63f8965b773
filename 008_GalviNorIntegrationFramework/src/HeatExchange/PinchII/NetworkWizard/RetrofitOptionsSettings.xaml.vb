Imports System.Windows.Controls

Namespace HeatExchange.PinchII.NetworkWizard

	''' <summary>
	''' Code-behind for an empty options panel; it holds no state.
	''' </summary>
	Public Class RetrofitOptionsSettings

		Public Sub New()

			' This call is required by the designer.
			InitializeComponent()

			' Add any initialization after the InitializeComponent() call.

		End Sub

	End Class

End Namespace
