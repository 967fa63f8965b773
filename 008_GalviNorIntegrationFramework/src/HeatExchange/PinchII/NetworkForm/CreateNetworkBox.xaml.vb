' Hosts a WPF editor for a NetworkCreator, together with the value converters its bindings use.
' The control is its own DataContext and keeps the creator in a dependency property. Each
' PropertyChanged from the creator copies the creator's hash code into a second dependency
' property, giving bindings a value that moves whenever the creator changes. The three multi-value
' converters pick the NetworkCreator out of their inputs and set the OK button's enabled state or
' a panel's visibility from its name and analysis type. OK asks the creator to create its networks
' and then raises Close, Cancel only raises Close, and Dispose detaches the creator handler.
Imports System.ComponentModel
Imports System.Globalization
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Units
Imports System.Windows
Imports System.Windows.Data

Namespace HeatExchange.PinchII.NetworkForm

    Public Class CreateNetworkBox
        Implements INetworkView

#Region "Fields"
        Private _DisposedValue As Boolean
        ''' <summary>
        ''' True from construction until the Loaded event; HandleModeChanged returns early while it
        ''' is set.
        ''' </summary>
        Private _IsLoading As Boolean = False
#End Region


#Region "Events"
        ''' <summary>
        ''' Event fired when the user closes the dialog
        ''' </summary>
        Public Event Close()
#End Region


#Region "Properties"

        Private Shared ReadOnly NetworkCreatorProperty As DependencyProperty = DependencyProperty.Register("NetworkCreator", GetType(NetworkCreator), GetType(CreateNetworkBox))

        ''' <summary>
        ''' Holds the hash reported at the last creator change, starting at the Integer default of 0
        ''' since no metadata is registered.
        ''' </summary>
        Private Shared ReadOnly NetworkCreatorHashCodeProperty As DependencyProperty = DependencyProperty.Register("NetworkCreatorHashCode", GetType(Integer), GetType(CreateNetworkBox))

        ''' <summary>
        ''' The NetworkCreator object
        ''' </summary>
        Private Property NetworkCreator As NetworkCreator
            Get
                Return CType(GetValue(NetworkCreatorProperty), NetworkCreator)
            End Get
            Set(value As NetworkCreator)
                SetValue(NetworkCreatorProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' The hash code of the NetworkCreator, updated when one of its properties changes
        ''' </summary>
        Private Property NetworkCreatorHashCode As Integer
            Get
                Return CType(GetValue(NetworkCreatorHashCodeProperty), Integer)
            End Get
            Set(value As Integer)
                SetValue(NetworkCreatorHashCodeProperty, value)
            End Set
        End Property
#End Region

#Region "Constructors/destructors"
        Public Sub New(networkCreator As NetworkCreator)

            ' Set before InitializeComponent so selection changes fired while the XAML builds its
            ' controls are ignored until Loaded clears it.
            _IsLoading = True

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Me.DataContext = Me
            Me.NetworkCreator = networkCreator

            ' Must follow the assignment above, because AddEventHandlers subscribes to whatever
            ' creator is held at that moment and does nothing when it is Nothing.
            AddEventHandlers()
        End Sub

#End Region

#Region "Methods"

        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
            ' Detaching first keeps a single subscription if this runs more than once.
            RemoveEventHandlers()
            If NetworkCreator IsNot Nothing Then
                AddHandler NetworkCreator.PropertyChanged, AddressOf HandleNetworkCreatorPropertyChanged
            End If
        End Sub

        ''' <summary>
        ''' Dispose the object and its inner elements
        ''' </summary>
        ''' <param name="disposing"></param>
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' Repeat calls return at once; only the explicit path detaches the creator handler.
            If _DisposedValue Then
                Return
            End If
            If disposing Then
                RemoveEventHandlers()
            End If
            _DisposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            If NetworkCreator IsNot Nothing Then
                RemoveHandler NetworkCreator.PropertyChanged, AddressOf HandleNetworkCreatorPropertyChanged
            End If
        End Sub

        Private Sub HandleModeChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
            If _IsLoading Then Return
        End Sub

        Private Sub HandleNetworkCreatorPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            ' The hash is recomputed on every creator change. A new value updates whatever is
            ' bound to NetworkCreatorHashCode, while an unchanged hash, as when no hashed value
            ' moved, triggers nothing.
            NetworkCreatorHashCode = NetworkCreator.GetHashCode()
        End Sub

        Private Sub HandleUserControlLoaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
            _IsLoading = False
        End Sub

        Private Sub HandleOKClick(sender As Object, e As RoutedEventArgs)
            ' Networks are created before Close is raised, so whoever closes the dialog finds them
            ' already made.
            NetworkCreator.CreatesNetworks()
            RaiseEvent Close()
        End Sub

        Private Sub HandleCancelClick(sender As Object, e As RoutedEventArgs)
            RaiseEvent Close()
        End Sub

#End Region
    End Class

    Public Class IsOKButtonEnabledConverter
        Implements System.Windows.Data.IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim networkCreator As NetworkCreator = Nothing

            ' Values that are not NetworkCreator instances are ignored, and if several are, the
            ' last one wins.
            For Each value As Object In values
                If TypeOf value Is NetworkCreator Then
                    networkCreator = CType(value, NetworkCreator)
                End If
            Next

            If networkCreator Is Nothing Then
                Return False
            End If

            ' OK is enabled only when a creator is present and its name is neither already used
            ' nor null or empty, so a blank name returns False. The existence check runs first, so
            ' NameAlreadyExistsFct is called even with a blank name.
            If networkCreator.NameAlreadyExistsFct(networkCreator.Name) Then
                Return False
            End If

            If UtilModule.IsNullOrEmptyString(networkCreator.Name) Then
                Return False
            End If
            Return True
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            ' Bindings through this converter are one-way; converting back throws.
            Throw New NotSupportedException
        End Function
    End Class

    Public Class InputDataFormatVisibilityConverter
        Implements System.Windows.Data.IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim networkCreator As NetworkCreator = Nothing

            For Each value As Object In values
                If TypeOf value Is NetworkCreator Then
                    networkCreator = CType(value, NetworkCreator)
                End If
            Next

            If networkCreator Is Nothing Then Return Visibility.Collapsed

            ' Visible only for TargetingOnly analysis with no initial network for retrofit
            ' options; Design, any other analysis type or a missing creator collapse the element.
            Select Case networkCreator.AnalysisType
                Case AnalysisTypeUtil.AnalysisType.Design
                    Return Visibility.Collapsed
                Case AnalysisTypeUtil.AnalysisType.TargetingOnly
                    If networkCreator.InitialNetworkForRetrofitOptions IsNot Nothing Then Return Visibility.Collapsed
                    Return Visibility.Visible
            End Select

            Return Visibility.Collapsed
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class

    Public Class OptimizationModeVisibilityConverter
        Implements System.Windows.Data.IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim networkCreator As NetworkCreator = Nothing

            For Each value As Object In values
                If TypeOf value Is NetworkCreator Then
                    networkCreator = CType(value, NetworkCreator)
                End If
            Next

            If networkCreator Is Nothing Then Return Visibility.Collapsed

            ' Visible only for Design analysis; TargetingOnly, any other type or a missing creator
            ' give Collapsed.
            Select Case networkCreator.AnalysisType
                Case AnalysisTypeUtil.AnalysisType.Design
                    Return Visibility.Visible
                Case AnalysisTypeUtil.AnalysisType.TargetingOnly
                    Return Visibility.Collapsed
            End Select

            Return Visibility.Collapsed
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return CType(DependencyProperty.UnsetValue, Object())
        End Function
    End Class
End Namespace
