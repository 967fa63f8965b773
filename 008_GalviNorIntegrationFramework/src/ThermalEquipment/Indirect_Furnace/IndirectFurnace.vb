' Defines an equipment item that is built on the shared base equipment, tagged as an indirect
' furnace, and can be copied. Clone passes the current instance to the copy constructor. That
' constructor hands it to the base copy logic and then carries over its equipment type. Validation
' adds no checks and returns the caller's stack as given.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Model
Namespace ThermalEquipment.Indirect_Furnace
<CLSCompliant(True)> _
Public Class IndirectFurnace
    Inherits BaseFramework.BaseEquipment
    Implements BaseFramework.IValidateEquipment
    Implements IIndirectFurnace
#Region "Constructor"
    ''' <summary>
    ''' load class for serialization
    ''' </summary>
    Public Sub New()
        ' The parameterless constructor routes through the named one with an empty name, so an
        ' instance created for serialization still gets its type set to indirect furnace.
        Me.New("")
    End Sub
    Public Sub New(ByVal Name As String)
        MyBase.New(Name)
        Me.EquipmentType = BaseFramework.BaseEquipmentType.INDIRECTFURNACE
    End Sub
    Public Sub New(ByVal Copie As IndirectFurnace)
        ' The cast to IEquipment selects the base constructor that builds from an existing
        ' equipment.
        MyBase.New(DirectCast(Copie, IEquipment))
        Me.EquipmentType = Copie.EquipmentType
    End Sub
#End Region
#Region "IValidateEquipment"
    Public Function ValidateEquipment(ByVal NameSuffix As String, Optional ByVal ErrorStack As System.Collections.Generic.Stack(Of BaseFramework.ValidationItem) = Nothing) As System.Collections.Generic.Stack(Of BaseFramework.ValidationItem) Implements BaseFramework.IValidateEquipment.ValidateEquipment
        Return ErrorStack
    End Function
#End Region
#Region "ICloneable Members"
    Public Overrides Function Clone() As Object
        Return New IndirectFurnace(Me)
    End Function
#End Region
End Class
End Namespace
