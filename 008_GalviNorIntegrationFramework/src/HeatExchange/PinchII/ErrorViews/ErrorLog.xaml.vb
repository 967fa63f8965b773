' Shows validation results: a user control lists errors and messages taken from a ValidationTool,
' and three multi-value converters turn an error collection into a status text, a button
' visibility and a bar colour. The control and the converters keep one rule. A non-empty Guid
' limits attention to items with that Id, while Guid.Empty counts every item. The constructor must
' assign Errors and Messages before InitializeItemsSources runs, since the list views read those
' properties; the filtered constructor then sets the Id and rebuilds the sources.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Linq
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm
Imports System.ComponentModel
Imports GalviNor.Integration.LanguageResources


Namespace HeatExchange.PinchII.ErrorViews
''' <summary>
''' Interaction logic for ErrorLog.xaml
''' </summary>
Partial Public Class ErrorLog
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
        ' Disposes the collections obtained from the ValidationTool's ErrorLog and MessageLog in
        ' the constructor.
        If Not Me._DisposedValue Then
            If disposing Then
                RemoveEventHandlers()
                Errors.Dispose()
                Messages.Dispose()
            End If
        End If
        ' Set even when disposing is False, so any later call does nothing.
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
    ''' Guid.Empty means unfiltered; any other value limits both lists to items whose Id equals it.
    ''' </summary>
    Private _NotFilteredId As Guid = Guid.Empty
    Private _ValidationTool As ValidationTool

    ''' <summary>
    ''' Kept as dependency properties; because DataContext is the control itself, XAML bindings
    ''' reach Errors and Messages directly.
    ''' </summary>
    Private Property Errors As CustomObservableCollection(Of ValidationItem)
        Get
            Return CType(Me.GetValue(ErrorsProperty), CustomObservableCollection(Of ValidationItem))
        End Get
        Set(value As CustomObservableCollection(Of ValidationItem))
            Me.SetValue(ErrorsProperty, value)
        End Set
    End Property

    Private Property Messages As CustomObservableCollection(Of ValidationItem)
        Get
            Return CType(Me.GetValue(MessagesProperty), CustomObservableCollection(Of ValidationItem))
        End Get
        Set(value As CustomObservableCollection(Of ValidationItem))
            Me.SetValue(MessagesProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Registered with no metadata, so there is no default value and no change callback.
    ''' </summary>
    Private Shared ReadOnly ErrorsProperty As DependencyProperty = _
            DependencyProperty.Register("Errors", _
                                        GetType(CustomObservableCollection(Of ValidationItem)), _
                                        GetType(ErrorLog))
    Private Shared ReadOnly MessagesProperty As DependencyProperty = _
            DependencyProperty.Register("Messages", _
                                        GetType(CustomObservableCollection(Of ValidationItem)), _
                                        GetType(ErrorLog))

    ''' <summary>
    ''' The filtered sources are deferred LINQ queries, re-run each time the list view enumerates
    ''' them; unfiltered, the collections themselves are bound.
    ''' </summary>
    Private Sub InitializeItemsSources()
        If _NotFilteredId <> Guid.Empty Then
            Me.ErrorListView.ItemsSource = From validationItem In Errors Where validationItem.Id = _NotFilteredId
            Me.MessageListView.ItemsSource = From validationItem In Messages Where validationItem.Id = _NotFilteredId
        Else
            Me.ErrorListView.ItemsSource = Me.Errors
            Me.MessageListView.ItemsSource = Me.Messages
        End If
    End Sub

    Sub New(ByVal validationTool As ValidationTool)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _ValidationTool = validationTool
        Errors = validationTool.ErrorLog
        Messages = validationTool.MessageLog

        InitializeItemsSources()
        Me.DataContext = Me
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Me.New first fills the lists unfiltered; the second InitializeItemsSources call switches
    ''' them to filtered queries only after _NotFilteredId is set.
    ''' </summary>
    Sub New(ByVal validationTool As ValidationTool, ByVal notFilteredId As Guid)
        Me.New(validationTool)
        _NotFilteredId = notFilteredId
        InitializeItemsSources()
    End Sub

    Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
        RemoveEventHandlers()
    End Sub

    Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
    End Sub

End Class
End Namespace

''' <summary>
''' Namespace GalviNor.Integration.Framework.HeatExchange.PinchII.ErrorViews
''' </summary>
Namespace HeatExchange.PinchII.ErrorViews

''' <summary>
''' Turns the error collection in values(0) and an optional filter Id in values(1) into one of two
''' localized strings. The invalid text is returned when any relevant error exists.
''' </summary>
Public Class BalancedNotBalancedOrUnsatisfiedConverter
    Implements IMultiValueConverter

    ''' <summary>
    ''' Resource numbers passed to ResourcesUtil.GetString with the current language.
    ''' </summary>
    Private Const STR_VALID = 13308
    Private Const STR_INVALID = 13307

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
        Dim errors As CustomObservableCollection(Of ValidationItem) = Nothing
        Dim notFilteredId As Guid = Guid.Empty

        If values.Count > 0 Then
            errors = TryCast(values(0), CustomObservableCollection(Of ValidationItem))
        End If

        ' An unset binding leaves the Id at Guid.Empty, which makes every error count.
        If values.Count > 1 And Not values(1) Is DependencyProperty.UnsetValue Then
            notFilteredId = DirectCast(values(1), Guid)
        End If

        ' With no collection bound, the result is an empty string rather than either status text.
        If errors Is Nothing Then
            Return ""
        End If

        If notFilteredId = Guid.Empty Then
            If errors.Count > 0 Then
                Return ResourcesUtil.GetString(STR_INVALID, LanguageSelection.Current)
            End If
        Else
            ' Example: three errors, one of them with the filter Id, give a count of 1, so the
            ' invalid text is returned; errors on other Ids are ignored.
            If (From validationItem In errors Where validationItem.Id = notFilteredId).Count > 0 Then
                Return ResourcesUtil.GetString(STR_INVALID, LanguageSelection.Current)
            End If
        End If

        Return ResourcesUtil.GetString(STR_VALID, LanguageSelection.Current)
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Return DependencyProperty.UnsetValue
    End Function
End Class

''' <summary>
''' Shows the error-list button when anything relevant exists. Unfiltered, that means any error or
''' any message. Filtered, only errors with the Id count, and messages are not consulted.
''' </summary>
Public Class ErrorListButtonVisibilityConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        Dim errors As CustomObservableCollection(Of ValidationItem) = Nothing
        Dim messages As CustomObservableCollection(Of ValidationItem) = Nothing
        Dim notFilteredId As Guid = Guid.Empty

        If values.Count > 0 Then
            errors = TryCast(values(0), CustomObservableCollection(Of ValidationItem))
        End If

        If values.Count > 1 Then
            messages = TryCast(values(1), CustomObservableCollection(Of ValidationItem))
        End If

        If values.Count > 2 And Not values(2) Is DependencyProperty.UnsetValue Then
            notFilteredId = DirectCast(values(2), Guid)
        End If

        If errors Is Nothing Then
            Return ""
        End If

        If notFilteredId = Guid.Empty Then
            If errors.Count > 0 Then
                Return Visibility.Visible
            End If
            If messages.Count > 0 Then
                Return Visibility.Visible
            End If
        Else
            If (From validationItem In errors Where validationItem.Id = notFilteredId).Count > 0 Then
                Return Visibility.Visible
            End If
        End If

        ' Collapsed rather than Hidden, so the button takes no layout space.
        Return Visibility.Collapsed
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Return DependencyProperty.UnsetValue
    End Function
End Class

''' <summary>
''' Follows the same rule as BalancedNotBalancedOrUnsatisfiedConverter, giving Gold when relevant
''' errors exist and LightGreen otherwise, including when no collection is bound.
''' </summary>
Public Class IsBalancedBarBackgroundConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        Dim errors As CustomObservableCollection(Of ValidationItem) = Nothing
        Dim notFilteredId As Guid = Guid.Empty

        If values.Count > 0 Then
            errors = TryCast(values(0), CustomObservableCollection(Of ValidationItem))
        End If

        If values.Count > 1 And Not values(1) Is DependencyProperty.UnsetValue Then
            notFilteredId = DirectCast(values(1), Guid)
        End If

        If errors Is Nothing Then
            Return Brushes.LightGreen
        End If

        If notFilteredId = Guid.Empty Then
            If errors.Count > 0 Then
                Return Brushes.Gold
            End If
        Else
            If (From validationItem In errors Where validationItem.Id = notFilteredId).Count > 0 Then
                Return Brushes.Gold
            End If
        End If

        Return Brushes.LightGreen
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Return DependencyProperty.UnsetValue
    End Function
End Class


End Namespace
