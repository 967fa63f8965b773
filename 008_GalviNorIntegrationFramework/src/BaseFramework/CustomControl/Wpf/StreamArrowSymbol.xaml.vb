' Stores the direction and the dark and light colors of an arrow symbol as dependency properties
' so they can be set or bound from XAML. Unlike ArrowButton, it has no pressed colors and raises
' no events.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Namespace BaseFramework.CustomControl.Wpf
Public Class StreamArrowSymbol

    ''' <summary>
    ''' Registered without default metadata, so each property keeps its type's default until set.
    ''' The owner type is StreamArrowSymbol, so these names do not clash with the same names
    ''' registered on ArrowButton.
    ''' </summary>
    Public Shared ReadOnly DirectionProperty As DependencyProperty = DependencyProperty.Register("Direction", GetType(Direction), GetType(StreamArrowSymbol))
    Public Shared ReadOnly DarkColorProperty As DependencyProperty = DependencyProperty.Register("DarkColor", GetType(Color), GetType(StreamArrowSymbol))
    Public Shared ReadOnly LightColorProperty As DependencyProperty = DependencyProperty.Register("LightColor", GetType(Color), GetType(StreamArrowSymbol))

#Region "Property Declaration"
    Public Property Direction As Direction
        Get
            Return CType([GetValue](DirectionProperty), Direction)
        End Get

        Set(value As Direction)
            [SetValue](DirectionProperty, value)
        End Set
    End Property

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
#End Region

    Public Sub New()

        InitializeComponent()
        If DesignerProperties.GetIsInDesignMode(Me) Then

        End If
        ' Add any initialization after the InitializeComponent() call.
    End Sub
End Class
End Namespace
