Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel

Namespace HeatExchange.Stream.Exchanger
    ''' <summary>
    ''' Base class for all classes inheriting from AExchanger
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class AExchanger
        Inherits BaseEquipment
        Implements IValidateEquipment
        Implements IStreamElement

        ''' <summary>
        ''' Declared for implemetnation but  BoilerEquipmentExchanger does not use Validate Equipment as all equipment can be modified when  in a HRSTream
        ''' </summary>
        ''' <param name="nameStream"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride Function ValidateEquipment(ByVal nameStream As String, Optional ByVal errorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IValidateEquipment.ValidateEquipment

#Region " Constructors "

        ''' <summary>
        ''' Overload of the New sub, they are used to make a deep copy of an object
        ''' </summary>
        ''' <remarks></remarks>
        Protected Sub New()
            ' A new exchanger always starts with an empty name and the stream-exchanger equipment
            ' type.
            MyBase.New()

            EquipmentType = BaseEquipmentType.STREAM_EXCHANGER
            Name = ""
        End Sub

        ''' <summary>
        ''' Overload of the New sub, they are used to make a deep copy of an object
        ''' </summary>
        ''' <param name="exchanger"></param>
        ''' <remarks></remarks>
        Protected Sub New(ByVal exchanger As AExchanger)
            MyBase.New(exchanger)
            ' A Nothing source leaves the new exchanger with only what the base copy constructor
            ' set.
            If exchanger Is Nothing Then Exit Sub
        End Sub
#End Region

        ''' <summary>
        ''' Equals method : always returns false if object is not an exchanger
        ''' </summary>
        ''' <param name="other"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(other As Object) As Boolean
            ' Any object that is not an exchanger is never equal, whatever its base attributes.
            Dim exchanger As AExchanger = TryCast(other, AExchanger)
            If exchanger Is Nothing Then
                Return False
            End If
            Return MyBase.Equals(exchanger)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Equals adds only a type check, so the base hash keeps equal exchangers hashing
            ' alike.
            Return MyBase.GetHashCode()
        End Function
    End Class
End Namespace
