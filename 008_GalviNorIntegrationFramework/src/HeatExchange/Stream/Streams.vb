' Holds AStream items in the base EquipmentList, with a copy constructor that defers to the base.
' Equals rejects anything that is not a Streams object before deferring to the base comparison,
' and GetHashCode forwards to the base alongside it.
Namespace HeatExchange.Stream
    ''' <summary>Strongly typed list of streams</summary>
    <Serializable()> <System.Runtime.InteropServices.ComVisible(False)> _
    Public Class Streams
        Inherits GalviNor.Integration.Framework.BaseFramework.EquipmentList(Of AStream)

#Region " Constructors "

        ''' <summary>Initializes a new instance of the Streams class.</summary>
        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal other As Streams)
            MyBase.New(other)
        End Sub

        Public Overrides Function Equals(ByVal other As Object) As Boolean

            If Not TypeOf other Is Streams Then Return False

            Return MyBase.Equals(other)

        End Function

        Public Overrides Function GetHashCode() As Integer
            Return MyBase.GetHashCode()
        End Function

#End Region

    End Class
End Namespace
