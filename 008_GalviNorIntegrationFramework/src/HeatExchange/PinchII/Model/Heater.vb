' Gives a utility exchanger the heater unit type, delegates cloning, copying, equality and hashing
' to UtilityExchangerConnector after a type check, and keeps disposal from repeating.
Namespace HeatExchange.PinchII.Model
''' <summary>
''' A heater is an Utility exchanger connector between a process stream
''' and an utility (ex: highpressuresteam)
''' </summary>
''' <remarks></remarks>
Public Class Heater
    Inherits UtilityExchangerConnector

    Public Overrides ReadOnly Property UnitType As UnitType
        Get
            Return PinchII.Model.UnitType.Heater
        End Get
    End Property


#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Only base state is copied; disposedValue starts False on the new instance.
    ''' </summary>
    Public Sub New(copy As Heater)
        MyBase.New(copy)
    End Sub
#End Region

#Region "Methods"

    Public Overrides Function Clone() As Object
        Return New Heater(Me)
    End Function

    Public Overrides Function CopyObjectProperties(otherObject As Object) As Boolean
        Dim otherHeater As Heater = TryCast(otherObject, Heater)

        If otherHeater Is Nothing Then Return False

        Return MyBase.CopyObjectProperties(CType(otherHeater, UtilityExchangerConnector))
    End Function

    Public Overrides Function Equals(other As Object) As Boolean
        Dim otherHeater As Heater = TryCast(other, Heater)
        ' A Cooler with the same base data still compares unequal to a Heater, because this type
        ' test runs first.
        If otherHeater Is Nothing Then Return False

        Return MyBase.Equals(other)
    End Function


    Public Overrides Function GetHashCode() As Integer
        Return MyBase.GetHashCode()
    End Function

    Public Overrides Function ToString() As String
        Return "Heater " & Name & " " & MyBase.ToString()
    End Function


#End Region

#Region "Dispose Methods"
    ''' <summary>
    ''' Set once Dispose has run, so later calls skip the base Dispose.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' MyBase.Dispose runs only on the first call, whether disposing is True or False.
        If Not Me.disposedValue Then
            MyBase.Dispose(disposing)
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub


#End Region

End Class
End Namespace
