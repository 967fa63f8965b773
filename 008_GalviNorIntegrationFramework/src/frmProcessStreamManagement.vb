''' <summary>
''' Declares the class without adding any members, fields or behavior here.
''' </summary>
Public Class frmProcessStreamManagement

End Class
