Namespace Compression
Partial Public Class frmCompressor
    Implements ICompressionForm

End Class
End Namespace
