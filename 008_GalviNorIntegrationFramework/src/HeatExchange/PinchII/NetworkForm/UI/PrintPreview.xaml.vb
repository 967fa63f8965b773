' Holds the code-behind class for the PrintPreview XAML view, which declares no members of its
' own.
Namespace HeatExchange.PinchII.NetworkForm.UI
Public Class PrintPreview

End Class
End Namespace
