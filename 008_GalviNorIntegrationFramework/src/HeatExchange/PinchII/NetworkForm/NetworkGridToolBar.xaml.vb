' Hosts a list box of the kinds of item a user can add to the network grid, and passes the chosen
' kind to an AddingTool supplied through a dependency property. The constructor fills the list and
' makes the control its own DataContext, so XAML bindings resolve against its properties. Each
' selection change then writes the selected item into AddingTool.ItemType, provided a tool has
' been assigned.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports GalviNor.Integration.LanguageResources
Imports System.Windows
Imports System.Windows.Controls

Namespace HeatExchange.PinchII.NetworkForm
        '''<summary>
        '''  Logique d'interaction pour NetworkGridToolBar.xaml
        '''</summary>
        Public Partial Class NetworkGridToolBar : Inherits UserControl

#Region "Dependency Properties"
            ''' <summary>
            ''' Registered without metadata, so AddingTool starts as Nothing until a binding or XAML
            ''' assigns a tool.
            ''' </summary>
            Public Shared ReadOnly AddingToolProperty As DependencyProperty = _
         DependencyProperty.Register("AddingTool", GetType(AddingTool), GetType(NetworkGridToolBar))
#End Region

#Region "Properties"
            Public Property AddingTool() As AddingTool
                Get
                    Return GetValue(AddingToolProperty)
                End Get
                Set(ByVal value As AddingTool)
                    SetValue(AddingToolProperty, value)
                End Set
            End Property
#End Region
            '''<summary>
            ''' Creation of the grid toolBar
            '''</summary>
            Public Sub New()
                InitializeComponent()
                ' The order of this list is the order of the entries in the list box; their
                ' captions come from the item text converter, not from this list.
                Dim listAdditionTypes = New List(Of AdditionType)
                listAdditionTypes.AddRange({AdditionType.ProcessExchanger, AdditionType.Heater, AdditionType.Cooler, AdditionType.EnergyGain, AdditionType.EnergyLoss, AdditionType.Split})
                myListBox.ItemsSource = listAdditionTypes
                DataContext = Me
            End Sub

            Private Sub HandleSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
                ' A selection made before a tool is bound, or a cleared selection, is ignored
                ' rather than writing Nothing into the tool.
                If AddingTool Is Nothing Then Exit Sub
                If myListBox.SelectedItem Is Nothing Then Exit Sub
                AddingTool.ItemType = myListBox.SelectedItem
            End Sub
        End Class
    End Namespace
