' Results builder for the PinchII module, built on AResultsBuilder with a unit manager; BuildLine
' returns Nothing for every field and equipment name, so it yields no line nodes.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Model

Namespace HeatExchange.PinchII
Public Class PinchIIResultsBuilder
    Inherits AResultsBuilder


    Public Sub New(ByVal UnitManager As AUnitManager)
        MyBase.New(UnitManager)
    End Sub

#Region "Methods"
    Public Overrides Function BuildLine(ByVal Field As Integer,
                                        Optional ByVal EquipmentName As String = "") As AbstractLineNode

        Return Nothing
    End Function

#End Region
End Class
End Namespace
