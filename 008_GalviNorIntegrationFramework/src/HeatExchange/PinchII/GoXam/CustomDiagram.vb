' Extends the GoXam diagram so that it installs a CustomPartManager when constructed. It also
' exposes an AddingTool that, once assigned, is pointed back at this diagram and announced through
' PropertyChanged for bindings.
Imports GalviNor.Integration.Framework.BaseFramework

Namespace HeatExchange.PinchII.GoXam
    Public Class CustomDiagram
        Inherits Northwoods.GoXam.Diagram
        Implements System.ComponentModel.INotifyPropertyChanged

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Private _AddingTool As AddingTool
        <System.ComponentModel.Category("Tools")>
        Public Property AddingTool As AddingTool
            Get
                Return (_AddingTool)
            End Get
            Set(value As AddingTool)
                _AddingTool = value
                ' Assigning Nothing still clears the field, but it skips the wiring and raises no
                ' PropertyChanged, so listeners are not told the tool was removed.
                If _AddingTool Is Nothing Then Return
                _AddingTool.Diagram = Me
                NotifyPropertyChanged("AddingTool")
            End Set
        End Property

        Public Sub New()
            MyBase.PartManager = New CustomPartManager()
        End Sub
        Private Sub NotifyPropertyChanged(ByVal info As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
        End Sub
    End Class
End Namespace
