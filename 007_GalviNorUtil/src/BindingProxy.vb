Imports System.Windows

''' <summary>
''' Carries a binding's value into places outside the visual tree, such as the columns of a
''' DataGrid: declared as a resource, its Data is bound in the element's data context and read
''' elsewhere through {Binding Data, Source={StaticResource ...}}.
''' </summary>
Public Class BindingProxy
    Inherits Freezable

    Public Shared ReadOnly DataProperty As DependencyProperty = DependencyProperty.Register("Data", GetType(Object), GetType(BindingProxy), New UIPropertyMetadata(Nothing))

    Public Property Data As Object
        Get
            Return GetValue(DataProperty)
        End Get
        Set(ByVal value As Object)
            SetValue(DataProperty, value)
        End Set
    End Property

    Protected Overrides Function CreateInstanceCore() As Freezable
        Return New BindingProxy()
    End Function

End Class
