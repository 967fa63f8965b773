' A control that shows the current choice on a button and swaps it for a drop-down combo box while
' the user picks a new one. The constructor fills the combo with a fixed list and shows the
' default value on the button. Clicking the button hides it, shows the combo and opens its
' drop-down. Closing the drop-down swaps them back. A selection made after the control is loaded
' copies the chosen item onto the button and raises the control's own bubbling SelectionChanged
' event. The SelectedItem dependency property is stored on its own and is not written by these
' handlers.
Imports System.Windows
Imports System.Windows.Markup
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives

Namespace BaseFramework.CustomControl.Wpf

    Partial Public Class CoolCombobox

        ''' <summary>
        ''' Passes subscriptions to the routed event system, so handlers attached on ancestor
        ''' elements also receive the event as it bubbles up.
        ''' </summary>
        Public Custom Event SelectionChanged As RoutedEventHandler
            AddHandler(ByVal value As RoutedEventHandler)
                Me.AddHandler(SelectionChangedEvent, value)
            End AddHandler
            RemoveHandler(ByVal value As RoutedEventHandler)
                Me.RemoveHandler(SelectionChangedEvent, value)
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As RoutedEventArgs)
                Me.RaiseEvent(e)
            End RaiseEvent
        End Event

        Public Shared ReadOnly SelectionChangedEvent As RoutedEvent = EventManager.RegisterRoutedEvent("SelectionChanged", RoutingStrategy.Bubble, GetType(RoutedEventHandler), GetType(CoolCombobox))

        Public Shared ReadOnly SelectedItemProperty As DependencyProperty = DependencyProperty.Register("SelectedItem", GetType(Object), GetType(CoolCombobox), New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.AffectsArrange, New PropertyChangedCallback(AddressOf OnSelectedItemChanged)))
        ''' <summary>
        ''' Setting this only reassigns the cbo field, which every handler below reads.
        ''' </summary>
        Public Property Combobox As ComboBox
            Get
                Return cbo
            End Get
            Set(ByVal value As ComboBox)
                cbo = value
            End Set
        End Property

        Public Property SelectedItem As Object

            Get
                Return GetValue(SelectedItemProperty)
            End Get
            Set(ByVal value As Object)

                Me.SetValue(SelectedItemProperty, value)

            End Set
        End Property

        Private Const DEFAULT_VALUE As String = "kW"

        Public Sub New()

            ' Cet appel est requis par le concepteur.
            InitializeComponent()

            ' Ajoutez les initialisations situées après l'appel InitializeComponent().
            btn.Content = DEFAULT_VALUE
            cbo.Items.Clear()
            cbo.Items.Add(DEFAULT_VALUE)
            cbo.Items.Add("2")
            cbo.Items.Add("3")
            cbo.Items.Add("4")
            ' Selecting here, before the control is loaded, is skipped by the IsLoaded guard in
            ' OnComboboxSelectionChanged, so no SelectionChanged event is raised during
            ' construction.
            cbo.SelectedItem = DEFAULT_VALUE
        End Sub


        Protected Sub OnButtonClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
            cbo.Visibility = Windows.Visibility.Visible
            btn.Visibility = Windows.Visibility.Hidden
            ' Opening the drop-down right away lets a single click show the choices. Closing it
            ' runs OnDropDownClosed, which restores the button.
            cbo.IsDropDownOpen = True

        End Sub

        Protected Sub OnComboboxSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
            ' Ignores selection changes made while the control is not loaded, such as the one set
            ' in the constructor.
            If Not Me.IsLoaded Then Return
            ' For example, picking "3" makes the button show "3" once the drop-down closes.
            btn.Content = cbo.SelectedItem
            Dim args As RoutedEventArgs = New RoutedEventArgs(CoolCombobox.SelectionChangedEvent)
            Me.RaiseEvent(args)
        End Sub


        Protected Sub OnDropDownClosed(ByVal sender As Object, ByVal e As EventArgs)
            cbo.Visibility = Windows.Visibility.Hidden
            btn.Visibility = Windows.Visibility.Visible
        End Sub

        Protected Shared Sub OnSelectedItemChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        End Sub

    End Class

End Namespace
