Namespace Compression
''' <summary>
''' Partial class. All controls and layout are built by InitializeComponent in the designer file.
''' </summary>
Public Class frmCentralizedAftercooler

End Class
End Namespace
