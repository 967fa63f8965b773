' Records one equipment item's temperature with its name, type and stage, and orders records by
' temperature alone so that sorting puts the coolest first.
Imports GalviNor.Integration.Framework.BaseFramework

Namespace Compression
Public Structure StructEquipmentTemperature
    Implements IComparable(Of StructEquipmentTemperature)

    Public Name As String
    Public Temperature As Decimal
    Public EquipmentType As BaseEquipmentType
    Public StageIndex As Integer

    Public Function CompareTo(ByVal other As StructEquipmentTemperature) As Integer Implements IComparable(Of StructEquipmentTemperature).CompareTo
        'a null is last weight anyway.
        If other.Equals(Nothing) Then
            Return 0
        End If
        ' Name, type and stage are ignored, so equal temperatures such as 72 and 72 tie at 0.
        If Temperature = other.Temperature Then
            Return 0
        ElseIf Temperature > other.Temperature Then
            Return 1
        Else
            Return -1
        End If
    End Function
End Structure
End Namespace
