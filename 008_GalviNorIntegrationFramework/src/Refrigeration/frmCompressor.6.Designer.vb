Namespace Refrigeration
Partial Class frmCompressor
    Inherits Integration.Framework.BaseFramework.View.AEquipmentForm

End Class
End Namespace
