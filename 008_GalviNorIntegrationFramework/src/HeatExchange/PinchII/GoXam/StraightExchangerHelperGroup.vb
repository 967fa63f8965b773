Namespace HeatExchange.PinchII.GoXam
''' <summary>
''' Holds the straight hot and cold exchangers of a stream group, together with the group ids they
''' cover.
''' </summary>
Public Class StraightExchangerHelperGroup

#Region "Properties"

    Public Property ListOfGroupId As New List(Of Guid) ' utiliser premièrement pour les classes restricted

    ''' <summary>
    ''' Contient des information sur les Straight Hot and Cold Exchanger dans une stream group 
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ListOfStraightExchangerHelper As New List(Of StraightExchangerHelper)

#End Region

#Region "Constructor"

    Public Sub New()

    End Sub

#End Region

End Class
End Namespace
