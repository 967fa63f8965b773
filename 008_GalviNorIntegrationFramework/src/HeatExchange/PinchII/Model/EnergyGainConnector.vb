' Specializes EnergyConnector for energy gains: it reports UnitType.EnergyGain, and its cloning,
' property copying and equality accept only other EnergyGainConnector instances, leaving all
' stored state to the base class.
Namespace HeatExchange.PinchII.Model

    Public Class EnergyGainConnector
        Inherits EnergyConnector

        Public Overrides ReadOnly Property UnitType As UnitType
            Get
                Return UnitType.EnergyGain
            End Get
        End Property

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal copy As EnergyGainConnector)
            MyBase.New(copy)
        End Sub

        ''' <summary>
        ''' Goes through the copy constructor, so the clone stays an EnergyGainConnector rather than
        ''' a base-class instance.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New EnergyGainConnector(Me)
        End Function

        Public Overrides Function CopyObjectProperties(ByVal otherObject As Object) As Boolean
            Dim other As EnergyGainConnector = TryCast(otherObject, EnergyGainConnector)
            If other Is Nothing Then
                Return False
            End If

            Return MyBase.CopyObjectProperties(other)
        End Function

        ''' <summary>
        ''' Nothing or any other connector type, including other EnergyConnector subclasses, gives
        ''' False before the base comparison runs, so a gain connector never equals a different
        ''' kind.
        ''' </summary>
        Public Overloads Overrides Function Equals(ByVal other As Object) As Boolean
            Dim otherGain As EnergyGainConnector = TryCast(other, EnergyGainConnector)
            If otherGain Is Nothing Then
                Return False
            Else
                Return MyBase.Equals(other)
            End If
        End Function

        ''' <summary>
        ''' Matches Equals, which only adds a type check to the base comparison.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return MyBase.GetHashCode
        End Function

        Public Overrides Function ToString() As String
            Return "EnergyGainConnector " & MyBase.ToString
        End Function
    End Class
End Namespace
