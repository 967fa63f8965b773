Namespace Refrigeration
Partial Class frmCompressor
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AEquipmentForm


End Class
End Namespace
