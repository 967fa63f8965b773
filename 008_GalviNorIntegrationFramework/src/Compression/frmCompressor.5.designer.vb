Namespace Compression
Partial Class frmCompressor
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AEquipmentForm
    Implements ICompressionForm
End Class
End Namespace
