' A user control for a directional arrow button whose direction and colors, including separate
' pressed-state colors, are dependency properties that can be set or bound from XAML. This code
' only stores these values through the WPF property system and never reads them itself. Clicks
' from the inner button, handled in Button_Click, are raised again as the control's own Click
' event.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Namespace BaseFramework.CustomControl.Wpf
Public Class ArrowButton
    Inherits UserControl
    ''' <summary>
    ''' Registered without default metadata, so Direction starts at the default value of its type
    ''' and each color at the default Color value until it is set or bound.
    ''' </summary>
    Public Shared ReadOnly DirectionProperty As DependencyProperty = DependencyProperty.Register("Direction", GetType(Direction), GetType(ArrowButton))
    Public Shared ReadOnly DarkColorProperty As DependencyProperty = DependencyProperty.Register("DarkColor", GetType(Color), GetType(ArrowButton))
    Public Shared ReadOnly LightColorProperty As DependencyProperty = DependencyProperty.Register("LightColor", GetType(Color), GetType(ArrowButton))
    Public Shared ReadOnly PressedDarkColorProperty As DependencyProperty = DependencyProperty.Register("PressedDarkColor", GetType(Color), GetType(ArrowButton))
    Public Shared ReadOnly PressedLightColorProperty As DependencyProperty = DependencyProperty.Register("PressedLightColor", GetType(Color), GetType(ArrowButton))
    Public Event Click(sender As Object, e As EventArgs)

#Region "Property Declaration"
    ''' <summary>
    ''' Each wrapper property only calls GetValue and SetValue, so values set through bindings,
    ''' styles or animations are read and written the same way as direct assignments.
    ''' </summary>
    Public Property DarkColor As Color
        Get
            Return CType([GetValue](DarkColorProperty), Color)
        End Get

        Set(value As Color)
            [SetValue](DarkColorProperty, value)
        End Set
    End Property

    Public Property LightColor As Color
        Get
            Return CType([GetValue](LightColorProperty), Color)
        End Get

        Set(value As Color)
            [SetValue](LightColorProperty, value)
        End Set
    End Property

    Public Property PressedDarkColor As Color
        Get
            Return CType([GetValue](PressedDarkColorProperty), Color)
        End Get

        Set(value As Color)
            [SetValue](PressedDarkColorProperty, value)
        End Set
    End Property

    Public Property PressedLightColor As Color
        Get
            Return CType([GetValue](PressedLightColorProperty), Color)
        End Get

        Set(value As Color)
            [SetValue](PressedLightColorProperty, value)
        End Set
    End Property

    Public Property Direction As Direction
        Get
            Return CType([GetValue](DirectionProperty), Direction)
        End Get

        Set(value As Direction)
            [SetValue](DirectionProperty, value)
        End Set
    End Property
#End Region


    Public Sub New()
        InitializeComponent()
        If DesignerProperties.GetIsInDesignMode(Me) Then

        End If
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Raises the event with Me as the sender and empty arguments, so subscribers see the
    ''' ArrowButton rather than the inner button and receive no routed event data.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        RaiseEvent Click(Me, EventArgs.Empty)
    End Sub
End Class
End Namespace
