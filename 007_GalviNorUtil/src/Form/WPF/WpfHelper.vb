' Returns the element itself or its nearest ancestor whose exact type is T, not a subclass. It
' steps through the visual tree for Visual and Visual3D nodes and the logical tree otherwise, and
' returns Nothing if nothing matches.
Imports System.Windows
Imports System.Windows.Media
Namespace Form.WPF
    Public Module WpfHelper
        Public Function VisualUpwardSearch(Of T)(ByVal source As DependencyObject) As DependencyObject
            While source IsNot Nothing AndAlso source.[GetType]().Equals(GetType(T)) = False
                If TypeOf source Is Visual Or TypeOf source Is Media3D.Visual3D Then
                    source = VisualTreeHelper.GetParent(source)
                Else
                    source = LogicalTreeHelper.GetParent(source)
                End If
            End While

            Return source
        End Function
    End Module
End Namespace
