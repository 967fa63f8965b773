' Lets the user drag an end of an existing link to another node. It judges the new connection with
' the diagram's current linking tool, so relinking follows the same rules as drawing a new link.
Imports Northwoods.GoXam
Namespace HeatExchange.PinchII.GoXam
    Public Class CustomRelinkingTool
        Inherits Tool.RelinkingTool

#Region "Delegates/Events"
#End Region

#Region "Variables"
#End Region

#Region "Properties"

#End Region

#Region "Methods"
#End Region

        Public Overrides Function IsValidLink(fromnode As Northwoods.GoXam.Node, fromport As System.Windows.FrameworkElement, tonode As Northwoods.GoXam.Node, toport As System.Windows.FrameworkElement) As Boolean
            Return Diagram.LinkingTool.IsValidLink(fromnode, fromport, tonode, toport)
        End Function
        ''' <summary>
        ''' Only the base RelinkingTool rule decides which nodes may act as a start here.
        ''' </summary>
        Public Overrides Function IsValidFrom(fromnode As Northwoods.GoXam.Node, fromport As System.Windows.FrameworkElement) As Boolean
            Return MyBase.IsValidFrom(fromnode, fromport)
        End Function
    End Class

End Namespace
