''' <summary>
''' Treats the largest and smallest Decimal values as markers for a missing number, and checks
''' single values or whole argument lists against both markers.
''' </summary>
Friend Module Utils
    Friend Const NaN As Decimal = 79228162514264337593543950335D
    Friend Const THRESHOLD As Decimal = -79228162514264337593543950335D

    Public Function IsValidNumber(ByVal Value As Decimal) As Boolean
        If Value = NaN Then
            Return False
        ElseIf Value = -NaN Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns False for a Nothing array but True for an empty one, because the loop then never
    ''' runs; otherwise it stops at the first marker found.
    ''' </summary>
    Public Function AreValidNumbers(ByVal ParamArray Values() As Decimal) As Boolean
        If Values Is Nothing Then
            Return False
        Else
            For Each Value As Decimal In Values
                If Not IsValidNumber(Value) Then Return False
            Next
            Return True
        End If
    End Function

#Region " Debugging "
    Friend Sub ExceptionAppend(Optional ByVal ex As System.Exception = Nothing)
        Dim intCount As Integer = Trace.Listeners.Count
    End Sub
#End Region
End Module
