Namespace Refrigeration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompressor
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AEquipmentForm


End Class
End Namespace
