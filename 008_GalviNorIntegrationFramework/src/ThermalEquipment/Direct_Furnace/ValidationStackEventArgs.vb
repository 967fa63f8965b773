#Region " Imports "

Imports GalviNor.Integration.Framework.BaseFramework

#End Region

Namespace ThermalEquipment.Direct_Furnace

    ''' <summary>
    ''' For passing a stack of error messages back up to the main 
    ''' thread from the background UI thread
    ''' </summary>
    <CLSCompliant(True)> Public Class ValidationStackEventArgs
        Inherits BaseProposedEventArgs

        Protected mobjErrorStack As Stack(Of ValidationItem) = New Stack(Of ValidationItem)

        Public Property ValidationItems() As Stack(Of ValidationItem)
            Get
                ' Hands out the stored stack itself, so popping items empties it for every other
                ' handler.
                Return mobjErrorStack
            End Get
            Set(ByVal value As Stack(Of ValidationItem))
                mobjErrorStack = value
            End Set
        End Property

        Public Sub New(
            ByVal Value As Stack(Of ValidationItem),
            ByVal IsProposed As Boolean)
            MyBase.New(IsProposed)
            ' Replaces the empty default stack, so passing Nothing leaves ValidationItems as
            ' Nothing.
            mobjErrorStack = Value
        End Sub

    End Class
End Namespace
