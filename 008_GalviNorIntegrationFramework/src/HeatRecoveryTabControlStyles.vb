''' <summary>
''' Declares a public class whose body is empty.
''' </summary>
Public Class HeatRecoveryTabControlStyles

End Class
