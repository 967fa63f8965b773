' Represents an indirect dryer as base equipment that is tagged INDIRECTDRYER when built by name,
' including the parameterless route with an empty name. Clone goes through the copy constructor.
' Validation adds no checks of its own.
Namespace ThermalEquipment.Indirect_Dryer
    <CLSCompliant(True)>
    Public Class IndirectDryer
        Inherits BaseFramework.BaseEquipment
        Implements BaseFramework.IValidateEquipment
        Implements IIndirectDryer


        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(ByVal Name As String)
            MyBase.New(Name)
            MyBase.EquipmentType = BaseFramework.BaseEquipmentType.INDIRECTDRYER
        End Sub

        Public Sub New(ByVal Copie As IndirectDryer)
            MyBase.New(CType(Copie, BaseFramework.IEquipment))
            ' Takes the type tag from the source instead of setting INDIRECTDRYER, so a clone
            ' keeps whatever tag the source holds.
            MyBase.EquipmentType = Copie.EquipmentType
        End Sub

        ''' <summary>
        ''' Creates a copy of the current object. 
        ''' </summary> 
        Public Overrides Function Clone() As Object
            Return New IndirectDryer(Me)
        End Function

        Public Function ValidateEquipment(ByVal NameSuffix As String, Optional ErrorStack As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem) Implements BaseFramework.IValidateEquipment.ValidateEquipment
            ' Returns the caller's stack unchanged, or Nothing when the optional stack is omitted.
            Return ErrorStack
        End Function
    End Class

End Namespace
