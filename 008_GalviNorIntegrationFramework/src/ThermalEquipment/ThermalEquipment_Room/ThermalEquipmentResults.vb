' Holds results for thermal room equipment through the shared results interface, declaring no
' fields, properties or handlers of its own.
Namespace ThermalEquipment.ThermalEquipment_Room
    Public Class ThermalEquipmentResults
        Implements BaseFramework.IEquipmentResults

#Region "Variables"

#End Region

#Region "Properties"

#End Region

#Region "Methods"

        Public Sub New()
            MyBase.New()

        End Sub

#End Region

#Region "Event Handlers"

#End Region

    End Class
End Namespace
