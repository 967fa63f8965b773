Namespace Refrigeration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCompressor
    Inherits Integration.Framework.BaseFramework.View.AEquipmentForm

End Class
End Namespace
