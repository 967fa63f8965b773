' Edits the split ratios of a split connector in an ANetwork. IsSplitRatioReadOnlyConverter
' returns True when its two Guid values are equal. The SplitEditor control builds a
' SplitRatioCalculator for the given connector, runs CalculateUnknowns once, and exposes it with
' the network to its XAML through DataContext. Radio buttons whose Tag holds a branch Id set
' CalculatedBranchId. Ratio text boxes push their text to the bound source on lost focus or Enter.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows.Data
Imports System.Globalization
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm


Namespace HeatExchange.PinchII.SplitEditor
Public Class IsSplitRatioReadOnlyConverter
    Implements IMultiValueConverter

    Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' A null array gives True, but fewer than two values give False.
        If values Is Nothing Then Return True
        If values.Count < 2 Then Return False

        ' CType throws if either value is not a Guid, for example an unset binding value.
        Dim splitConnectorId As Guid = CType(values(0), Guid)
        Dim branchId As Guid = CType(values(1), Guid)

        If splitConnectorId = branchId Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Return Nothing
    End Function

End Class
    ''' <summary>
    ''' Interaction logic for SplitEditor.xaml
    ''' </summary>
    Partial Public Class SplitEditor
    Inherits UserControl
    Implements INetworkView


#Region "IDisposable Support"
    Private _DisposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' Protected Dispose(disposing As Boolean)
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks>
    ''' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
    ''' </remarks>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me._DisposedValue Then
            If disposing Then
                RemoveEventHandlers()
                ' The null check covers a calculator that was never set.
                If SplitRatioCalculator IsNot Nothing Then
                    SplitRatioCalculator.Dispose()
                End If
            End If
        End If
        Me._DisposedValue = True
    End Sub

    ''' <summary>
    ''' This code added by Visual Basic to correctly implement the disposable pattern.
    ''' </summary>
    ''' <remarks>
    ''' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
    ''' </remarks>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region


    ''' <summary>
    ''' Private, so only this control sets the calculator; Network is public and can be set from
    ''' outside.
    ''' </summary>
    Private Shared ReadOnly SplitRatioCalculatorProperty As DependencyProperty = _
    DependencyProperty.Register("SplitRatioCalculator", _
                                GetType(SplitRatioCalculator), _
                            GetType(SplitEditor))
    Public Shared ReadOnly NetworkProperty As DependencyProperty = _
    DependencyProperty.Register("Network", _
                                GetType(ANetwork), _
                            GetType(SplitEditor))
    ''' <summary>
    ''' Re-entrancy guard that is true while a lost-focus UpdateSource is running.
    ''' </summary>
    Private _SplitRatioLostFocus As Boolean = False

    Private Property SplitRatioCalculator As SplitRatioCalculator
        Get
            Return CType(Me.GetValue(SplitRatioCalculatorProperty), SplitRatioCalculator)
        End Get
        Set(value As SplitRatioCalculator)
            Me.SetValue(SplitRatioCalculatorProperty, value)
        End Set
    End Property

    Public Property Network As ANetwork
        Get
            Return CType(Me.GetValue(NetworkProperty), ANetwork)
        End Get
        Set(value As ANetwork)
            Me.SetValue(NetworkProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The network is checked only after InitializeComponent has loaded the XAML. The calculator is
    ''' then built for splitConnectorId and solved once before DataContext is set, so the first
    ''' bindings see computed values.
    ''' </summary>
    Sub New(ByVal splitConnectorId As Guid, ByVal network As ANetwork)

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If network Is Nothing Then
            Throw New ArgumentNullException("network", "You have to specify a value for the network argument")
        End If
        Me.Network = network

        Me.SplitRatioCalculator = New SplitRatioCalculator(network, splitConnectorId)
        Me.SplitRatioCalculator.CalculateUnknowns()

        Me.DataContext = Me


        Me.AddEventHandlers()
    End Sub

    Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers

        RemoveEventHandlers()


    End Sub

    Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers

    End Sub


    Private Sub HandleRadioButtonChecked(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim radioButton As RadioButton = TryCast(sender, RadioButton)

        If radioButton Is Nothing Then
            Return
        End If

        ' CType throws if a button's Tag is not a Guid.
        Dim branchId As Guid = CType(radioButton.Tag, Guid)

        ' IsChecked is nullable, and Nothing counts as not checked here.
        If radioButton.IsChecked Then
            SplitRatioCalculator.CalculatedBranchId = branchId
        End If
    End Sub
    ''' <summary>
    ''' When a button loads, it is checked if its Tag equals the calculator's current
    ''' CalculatedBranchId, so the selection survives the buttons being recreated.
    ''' </summary>
    Private Sub HandleRadioButtonLoaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim radioButton As RadioButton = TryCast(sender, RadioButton)
        
        If radioButton Is Nothing Then
            Return
        End If

        Dim branchId As Guid = CType(radioButton.Tag, Guid)

        If SplitRatioCalculator.CalculatedBranchId = branchId Then
            radioButton.IsChecked = True
        End If
    End Sub

    Private Sub HandleSplitRatioLostFocus(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim textBox As TextBox = TryCast(sender, TextBox)

        If textBox Is Nothing Then
            Return
        End If

        ' If UpdateSource raises this handler again, the flag makes the inner call return at once;
        ' the flag is cleared after the update.
        If _SplitRatioLostFocus = True Then
            Return
        End If

        _SplitRatioLostFocus = True

        ' Pushes the text to the bound source at once, rather than waiting on the binding's own
        ' trigger.
        Dim bindingExpression As BindingExpression = textBox.GetBindingExpression(CustomControls.CustomTextBox.TextProperty)
        bindingExpression.UpdateSource()

        _SplitRatioLostFocus = False
    End Sub

    Private Sub HandleSplitRatioTextChanged(ByVal sender As Object, ByVal e As Controls.TextChangedEventArgs)
        ' Ignores text changes raised while the lost-focus handler is writing the ratio back.
        If _SplitRatioLostFocus = True Then
            Return
        End If
    End Sub

    Private Sub HandleTextBoxKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Enter commits the ratio the same way as losing focus, but without setting the
        ' re-entrancy guard.
        If e.Key = Key.Enter Then
            Dim textBox As TextBox = TryCast(sender, TextBox)

            If textBox Is Nothing Then
                Return
            End If

            Dim bindingExpression As BindingExpression = textBox.GetBindingExpression(CustomControls.CustomTextBox.TextProperty)
            bindingExpression.UpdateSource()
        End If
    End Sub

End Class
End Namespace
