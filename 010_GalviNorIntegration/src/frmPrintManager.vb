' A print manager form that keeps the PrintManager it is given, styles the module bar, and adds
' one navigation band captioned with the topic of the first node listed under the localized
' "General information" key.
Imports Guifreaks.NavigationBar
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Text

Public Class frmPrintManager
    Protected mobjManager As PrintManager = Nothing

    Public Sub New(ByVal Manager As PrintManager)
        InitializeComponent()

        mobjManager = Manager

        ModuleBar.LayoutStyle = NaviLayoutStyle.Office2003Blue

        Dim lobjNavigationBand As NaviBand
        Dim lcolNodeList As List(Of GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode) = mobjManager.NodeList(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString("General information"))
        ' Indexing element 0 requires the manager to return at least one node; an empty list
        ' throws here.
        lobjNavigationBand = New NaviBand() With {.Text = lcolNodeList(0).Topic}
        ModuleBar.Bands.Add(lobjNavigationBand)

        Dim boilerEnabled As Boolean = mobjManager.BoilerEnabled

    End Sub
End Class
