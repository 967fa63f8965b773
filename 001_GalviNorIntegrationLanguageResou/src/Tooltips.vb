''' <summary>
''' Tool tips of the network screens, read from the string tables by keys of their own names.
''' </summary>
Public NotInheritable Class Tooltips

    Public Shared ReadOnly Property PinchANL_ViewCompare_Table_button_Settings As String
        Get
            Return GetStringByKey("PinchANL_ViewCompare_Table_button_Settings")
        End Get
    End Property

End Class
