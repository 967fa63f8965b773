' Holds a mixed, serializable list of refrigeration equipment, with copying delegated to
' BaseEquipmentList. The hash code starts from the hash of the underlying list and XORs in the
' hash of each non-null entry, and only compressors, desuperheaters, oil coolers, subcoolers and
' superchargers count.
Namespace Refrigeration
    <Serializable()> Public Class RefrigerationEquipments
        Inherits BaseFramework.BaseEquipmentList

#Region " Construction "

        ''' <summary>
        ''' Default Constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Construction
        ''' </summary>
        ''' <param name="List"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal List As RefrigerationEquipments)
            MyBase.New(List)
        End Sub

#End Region

        Public Overrides Function GetHashCode() As Integer
            Dim HashCode As Integer = marrList.GetHashCode()
            For Each Equipment As BaseFramework.BaseEquipment In marrList
                If (Not Equipment Is Nothing) Then
                    ' Select Case True runs only the first case whose TypeOf test holds. An entry
                    ' of any other type matches no case and leaves the hash unchanged, and two
                    ' entries with equal hashes cancel each other under XOR.
                    Select Case True
                        Case TypeOf Equipment Is Compressor : HashCode = HashCode Xor DirectCast(Equipment, Compressor).GetHashCode()
                        Case TypeOf Equipment Is Desuperheater : HashCode = HashCode Xor DirectCast(Equipment, Desuperheater).GetHashCode()
                        Case TypeOf Equipment Is Oilcooler : HashCode = HashCode Xor DirectCast(Equipment, Oilcooler).GetHashCode()
                        Case TypeOf Equipment Is Subcooler : HashCode = HashCode Xor DirectCast(Equipment, Subcooler).GetHashCode()
                        Case TypeOf Equipment Is Supercharger : HashCode = HashCode Xor DirectCast(Equipment, Supercharger).GetHashCode()
                    End Select
                End If
            Next
            Return (HashCode)
        End Function

    End Class
End Namespace
