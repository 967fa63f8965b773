' Event data for an equipment change: what kind of change happened, plus either the equipment
' itself, its name only, or neither for a change that covers everything. Equality looks at the
' equipment, the change kind and the name. The hash uses only the equipment and the change kind.
Imports GalviNor.Integration.Framework.BaseFramework.ToolBox.Equipments

Namespace BaseFramework.Model
Public Class EquipmentChangedEventArgs
    Inherits EventArgs

    Public Property Change As EquipmentChanged
    Public Property Equipment As BaseEquipment = Nothing
    Public Property EquipmentName As String = ""

    ''' <summary>
    ''' Constructor for ALL type
    ''' </summary>
    Public Sub New(change As EquipmentChanged)
        Me.Change = change
    End Sub

    ''' <summary>
    ''' Constructor for One Equipment
    ''' </summary>
    Public Sub New(equipment As BaseEquipment, change As EquipmentChanged)
        Me.Equipment = equipment
        Me.Change = change
        ' The name is copied from the equipment, so both properties describe the same item. A
        ' Nothing equipment leaves the name as "".
        If Not equipment Is Nothing Then Me.EquipmentName = equipment.Name
    End Sub

    Public Sub New(equipmentName As String, change As EquipmentChanged)
        Me.EquipmentName = equipmentName
        Me.Change = change
    End Sub

    Public Overrides Function Equals(obj As Object) As Boolean

        Dim otherArgs = TryCast(obj, EquipmentChangedEventArgs)

        If otherArgs Is Nothing Then Return False
        ' The equipment is compared only when this instance has one. Otherwise the result rests on
        ' Change and EquipmentName alone.
        If Not Equipment Is Nothing AndAlso Not Equipment.Equals(otherArgs.Equipment) Then Return False
        If Not Change.Equals(otherArgs.Change) Then Return False
        ' The shared String.Equals also copes with Nothing on either side.
        If Not String.Equals(EquipmentName, otherArgs.EquipmentName) Then Return False

        Return True
    End Function

    ''' <summary>
    ''' EquipmentName is left out of the hash. When Equipment is Nothing, only Change contributes.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Dim hashCode = 0
        If Not Equipment Is Nothing Then hashCode = hashCode Xor Equipment.GetHashCode()
        hashCode = hashCode Xor Change.GetHashCode
        Return hashCode
    End Function
End Class
End Namespace
