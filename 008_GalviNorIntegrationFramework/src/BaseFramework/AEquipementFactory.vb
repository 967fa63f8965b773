' Abstract factory for equipment where subclasses supply creation by type and by copying an
' existing item, and the named overload builds by type, then sets Name if something was created.
Namespace BaseFramework
Public MustInherit Class AEquipementFactory

    Public Function CreateEquipment(ByVal Type As BaseEquipmentType, ByVal Name As String) As BaseEquipment
        Dim be As BaseEquipment = CreateEquipment(Type)
        If be IsNot Nothing Then be.Name = Name
        Return be
    End Function

    Public MustOverride Function CreateEquipment(ByVal Type As BaseEquipmentType) As BaseEquipment

    Public MustOverride Function CreateEquipment(ByVal Equipment As BaseEquipment, ByVal CopyReferences As Boolean) As Object

End Class
End Namespace
