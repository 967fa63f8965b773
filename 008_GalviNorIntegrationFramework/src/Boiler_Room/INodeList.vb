' Turns an object into a list of AbstractLineNode items.
Namespace Boiler_Room
    Public Interface INodeList
        Function ToNodeList() As List(Of BaseFramework.CustomControl.AbstractLineNode)
    End Interface
End Namespace
