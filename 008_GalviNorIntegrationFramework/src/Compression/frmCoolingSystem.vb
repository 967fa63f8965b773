Namespace Compression
Partial Class frmCoolingSystem
    Implements ICompressionForm

End Class
End Namespace
