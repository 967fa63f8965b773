' A serializable list of CoolingSystem items whose copy constructor copies each entry and whose
' hash covers the list and its items.
Imports GalviNor.Integration.Framework.BaseFramework

Namespace Compression
<Serializable()> _
Public Class CoolingSystems
    Inherits EquipmentList(Of CoolingSystem)

    Public Sub New()
    End Sub

    Public Sub New(CoolingSystems As CoolingSystems)
        Me.New()

        If CoolingSystems Is Nothing Then
            Exit Sub
        End If

        ' Each entry goes through New CoolingSystem(cs, True). A Nothing source leaves the list
        ' empty.
        For Each cs As CoolingSystem In CoolingSystems
            Me.Add(New CoolingSystem(cs, True))
        Next
    End Sub

    Public Overrides Function GetHashCode() As Integer
        GetHashCode = marrList.GetHashCode()

        For Each item As CoolingSystem In marrList
            If item IsNot Nothing Then
                GetHashCode = GetHashCode Xor item.GetHashCode()
            End If
        Next
    End Function

End Class

End Namespace
