Namespace BaseFramework
Public Class BaseEquipmentNameComparer
    Implements IComparer(Of BaseEquipment)
    Public Sub New()
        mboolIsReverse = False
    End Sub

    Public Sub New(IsReverse As Boolean)
        mboolIsReverse = IsReverse
    End Sub

    Private mboolIsReverse As Boolean = False
    ''' <summary>
    ''' Nothing sorts before any equipment, and two Nothing arguments give 0. Names use
    ''' culture-aware String.CompareTo, and a Nothing x.Name throws.
    ''' </summary>
    Public Function Compare(x As BaseEquipment, y As BaseEquipment) As Integer Implements IComparer(Of BaseEquipment).Compare
        If x Is Nothing Then
            If y Is Nothing Then Return 0
            Return -1
        End If
        If y Is Nothing Then
            Return 1
        End If
        If mboolIsReverse Then
            Return y.Name.CompareTo(x.Name)
        Else
            Return x.Name.CompareTo(y.Name)
        End If
    End Function


End Class
End Namespace
