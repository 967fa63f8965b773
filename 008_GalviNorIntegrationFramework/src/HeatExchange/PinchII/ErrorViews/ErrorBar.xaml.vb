' Status control that opens a popup listing validation results from a ValidationTool, passing
' along an id that the log keeps unfiltered. Clicking creates a fresh ErrorLog inside the popup
' host, and closing the popup disposes and removes every hosted child, so each opening starts from
' an empty host. The tool, id and message prefix are dependency properties, so the XAML reads them
' through DataContext = Me.
#Region "Imports"

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Collections
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm

#End Region 'Imports

Namespace HeatExchange.PinchII.ErrorViews

    Partial Public Class ErrorBar
        Inherits UserControl
        Implements INetworkView


#Region "Fields"

        Private _DisposedValue As Boolean
        Private _HideLockInfos As Boolean

#End Region 'Fields

#Region "Constructors"

        Public Sub New()
            InitializeComponent()
            Me.DataContext = Me

        End Sub

        ''' <summary>
        ''' Dependency properties are set before InitializeComponent here, so the XAML bindings find
        ''' them filled when the component tree is built.
        ''' </summary>
        Public Sub New(ByVal validationTool As ValidationTool, ByVal statusPrefix As String)

            MyBase.New()

            ' Guid.Empty is the default, meaning no particular id is exempted from filtering.
            Me.NotFilteredId = Guid.Empty
            Me.DataContext = Me
            Me.StatusPrefix = statusPrefix
            Me.ValidationTool = validationTool
            AddEventHandlers()
            InitializeComponent()

        End Sub

        Public Sub New(ByVal validationTool As ValidationTool, ByVal notFilteredId As Guid, ByVal statusPrefix As String)

            ' Runs the two-argument constructor first, then replaces its Guid.Empty default with
            ' the given id.
            Me.New(validationTool, statusPrefix)

            Me.NotFilteredId = notFilteredId

        End Sub

#End Region 'Constructors

#Region "Properties"

        ' > Registering the properties... <

        Private Shared ReadOnly NotFilteredIdProperty As DependencyProperty = DependencyProperty.Register("NotFilteredId", GetType(Guid), GetType(ErrorBar))

        Private Shared ReadOnly StatusPrefixProperty As DependencyProperty = DependencyProperty.Register("StatusPrefix", GetType(String), GetType(ErrorBar))

        Private Shared ReadOnly ValidationToolProperty As DependencyProperty = DependencyProperty.Register("ValidationTool", GetType(ValidationTool), GetType(ErrorBar))

        ' > Implementation of the property as a CLR wrapper... <

        ''' <summary>
        ''' Stream's id does not get filtered out
        ''' </summary>
        Public Property NotFilteredId As Guid
            Get
                Return Me.GetValue(NotFilteredIdProperty)
            End Get
            Set(ByVal value As Guid)
                Me.SetValue(NotFilteredIdProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Error string prefix
        ''' </summary>
        Public Property StatusPrefix As String
            Get
                Return Me.GetValue(StatusPrefixProperty)
            End Get
            Set(ByVal value As String)
                Me.SetValue(StatusPrefixProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Validation Tool instance for that specific network
        ''' </summary>
        Public Property ValidationTool As ValidationTool
            Get
                Return Me.GetValue(ValidationToolProperty)
            End Get
            Set(ByVal value As ValidationTool)
                Me.SetValue(ValidationToolProperty, value)
            End Set
        End Property


#End Region 'Properties

#Region "Methods"

        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers

            RemoveEventHandlers()

        End Sub

        ''' <summary>
        ''' The tool reference is cleared once, even when disposing is False, and the flag keeps
        ''' later calls from repeating the work.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me._DisposedValue Then
                If disposing Then
                    RemoveEventHandlers()
                End If
                ValidationTool = Nothing
            End If
            Me._DisposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers

        End Sub


        ''' <summary>
        ''' Every disposable hosted child is disposed before the host is cleared, so the logs
        ''' created by HandleErrorLogClick release their resources and do not pile up across
        ''' openings.
        ''' </summary>
        Private Sub HandleErrorLogPopupClosed(ByVal sender As Object, ByVal e As EventArgs)

            For Each item In ErrorLogHoster.Children

                If TypeOf item Is IDisposable Then
                    CType(item, IDisposable).Dispose()
                End If

            Next

            ErrorLogHoster.Children.Clear()

        End Sub

        Private Sub HandleErrorLogPopupCloseButtonClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
            ErrorLogPopup.IsOpen = False
        End Sub

        ''' <summary>
        ''' A new ErrorLog is built on each click from the current tool and id, so the popup shows
        ''' the state at the moment it opens.
        ''' </summary>
        Private Sub HandleErrorLogClick(ByVal sender As Object, ByVal e As RoutedEventArgs)

            ErrorLogHoster.Children.Add(New ErrorLog(Me.ValidationTool, Me.NotFilteredId) With {.Height = 130})
            ' Positions the popup relative to this bar.
            ErrorLogPopup.PlacementTarget = Me
            ErrorLogPopup.IsOpen = True

        End Sub

#End Region 'Methods

    End Class

End Namespace
