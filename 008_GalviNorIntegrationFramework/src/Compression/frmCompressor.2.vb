Namespace Compression
Partial Class frmCompressor
    Implements ICompressionForm

End Class
End Namespace
