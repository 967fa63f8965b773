' Gives a utility exchanger the cooler unit type and routes cloning, copying, equality and hashing
' to UtilityExchangerConnector after checking that the other object is a Cooler.
Namespace HeatExchange.PinchII.Model
''' <summary>
''' A cooler is a utility exchanger connector between a process stream and 
''' a utility stream (ex: CoolingWater)
''' </summary>
''' <remarks></remarks>
Public Class Cooler
    Inherits UtilityExchangerConnector

    ''' <summary>
    ''' Reporting the cooler type is the only behaviour this class adds; all stored data lives in
    ''' the base class.
    ''' </summary>
    Public Overrides ReadOnly Property UnitType As UnitType
        Get
            Return PinchII.Model.UnitType.Cooler
        End Get
    End Property

#Region "Constructors"
    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    ''' <param name="copy"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal copy As Cooler)
        ' The cast selects the base copy constructor that takes a UtilityExchangerConnector.
        MyBase.New(CType(copy, UtilityExchangerConnector))
    End Sub

#End Region

#Region "Methods"

    Public Overrides Function Clone() As Object
        Return New Cooler(Me)
    End Function

    Public Overrides Function CopyObjectProperties(otherObject As Object) As Boolean
        Dim otherCooler As Cooler = TryCast(otherObject, Cooler)

        ' Nothing or any other type returns False and copies nothing.
        If otherCooler Is Nothing Then Return False

        Return MyBase.CopyObjectProperties(CType(otherCooler, UtilityExchangerConnector))
    End Function

    Public Overrides Function Equals(other As Object) As Boolean
        Dim otherCooler As Cooler = TryCast(other, Cooler)

        If otherCooler Is Nothing Then Return False

        Return MyBase.Equals(other)
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Equals compares no extra fields, so the base hash is reused.
        Return MyBase.GetHashCode()
    End Function

    Public Overrides Function ToString() As String
        Return "Cooler " & Name & " " & MyBase.ToString()
    End Function

#End Region

End Class
End Namespace
