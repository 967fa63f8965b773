Namespace Boiler_Room.Boilerroom_System
    ''' <summary>
    ''' ValidationArgs for validation.
    ''' </summary>
    <CLSCompliant(True)>
    Public Class ValidationArgs
        Inherits System.EventArgs

        ''' <summary>
        ''' Item in validation.
        ''' </summary>
        Protected marrItems As Stack(Of BaseFramework.ValidationItem) = Nothing

        ''' <summary>
        ''' Get / Set items.
        ''' </summary>
        ''' <returns>Stack of items.</returns>
        Property Items() As Stack(Of BaseFramework.ValidationItem)
            Get
                ' Returns the same stack instance that was passed in. Items pushed or popped by a
                ' handler show in the caller's stack. The stack may be Nothing.
                Return marrItems
            End Get
            Set(ByVal value As Stack(Of BaseFramework.ValidationItem))
                marrItems = value
            End Set
        End Property

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="Items">Items in validation.</param>
        Public Sub New(ByVal Items As Stack(Of BaseFramework.ValidationItem))
            ' Stored as given, with no copy and no check for Nothing.
            marrItems = Items
        End Sub
    End Class
End Namespace
