' Sorts StructEquipmentTemperature values by calling their own CompareTo, and a flag given to the
' constructor swaps the operands to give descending order.
Namespace Compression
    Public Class ComparerTemperature
        Implements IComparer(Of StructEquipmentTemperature)
        Private mboolIsReverse As Boolean = False
        Public Sub New(ByVal IsReverse As Boolean)
            mboolIsReverse = IsReverse
        End Sub
        Public Function Compare(x As StructEquipmentTemperature, y As StructEquipmentTemperature) As Integer Implements IComparer(Of StructEquipmentTemperature).Compare
            If mboolIsReverse Then
                ' Swapping the operands flips the sign of the result, so larger values come first.
                Return y.CompareTo(x)
            Else
                Return x.CompareTo(y)
            End If
        End Function
    End Class
End Namespace
