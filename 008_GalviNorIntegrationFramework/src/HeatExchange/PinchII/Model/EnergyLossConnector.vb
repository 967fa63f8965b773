' Energy connector that reports the energy loss unit type; cloning, copying, equality and hashing
' go to EnergyConnector once the other object is checked to be an EnergyLossConnector.
Namespace HeatExchange.PinchII.Model
''' <summary>
''' Energy Loss class
''' </summary>
''' <remarks></remarks>
Public Class EnergyLossConnector
    Inherits EnergyConnector

    Public Overrides ReadOnly Property UnitType As UnitType
        Get
            Return PinchII.Model.UnitType.EnergyLoss
        End Get
    End Property


#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The copy goes straight to the base copy constructor, because this class has no fields of its
    ''' own.
    ''' </summary>
    Public Sub New(copy As EnergyLossConnector)
        MyBase.New(copy)
    End Sub

#End Region

#Region "Methods"

    Public Overrides Function Clone() As Object
        Return New EnergyLossConnector(Me)
    End Function

    Public Overrides Function CopyObjectProperties(otherObject As Object) As Boolean
        Dim othEnergyLossConnector As EnergyLossConnector = TryCast(otherObject, EnergyLossConnector)

        ' Returns False without changing this instance when the source is Nothing or another type.
        If othEnergyLossConnector Is Nothing Then Return False

        Return MyBase.CopyObjectProperties(CType(othEnergyLossConnector, EnergyConnector))
    End Function

    Public Overrides Function Equals(other As Object) As Boolean
        Dim othEnergyLossConnector As EnergyLossConnector = TryCast(other, EnergyLossConnector)

        If othEnergyLossConnector Is Nothing Then Return False

        ' The base comparison gets the original argument; the type test above has already ruled
        ' out other connector kinds.
        Return MyBase.Equals(other)
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return MyBase.GetHashCode()
    End Function


    Public Overrides Function ToString() As String
        Return "EnergyLossConnector " & MyBase.ToString()
    End Function

#End Region

End Class


End Namespace
