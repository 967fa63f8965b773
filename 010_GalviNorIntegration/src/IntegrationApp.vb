' Application object that, when constructed, sets the diagram library's license key and keeps the
' process running until shutdown is requested explicitly.
Imports GalviNor.Integration.Framework.BaseFramework.BaseModule
Imports GalviNor.Integration.Framework.[Shared]
Imports GalviNor.Util.UtilInstanceLoader
Imports System.Resources

Friend Class IntegrationApp
    Inherits System.Windows.Application

    Public Sub New()
        Northwoods.GoXam.Diagram.LicenseKey = "YOUR-GOXAM-LICENSE-KEY"
        Me.ShutdownMode = System.Windows.ShutdownMode.OnExplicitShutdown
    End Sub


End Class
