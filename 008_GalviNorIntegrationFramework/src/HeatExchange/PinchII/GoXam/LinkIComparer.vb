' Orders diagram links by the creation time of the Stream behind their StreamLink data, earliest
' first. Compare throws ArgumentException for a link whose data is not a StreamLink wrapping a
' Stream, or whose stream is a bypass. A list sorted with it must therefore hold only non-bypass
' stream links.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.GoXam
Public Class LinkIComparer
    Implements IComparer(Of Northwoods.GoXam.Link)
    Public Sub New()
    End Sub
    Public Function Compare(x As Northwoods.GoXam.Link, y As Northwoods.GoXam.Link) As Integer Implements IComparer(Of Northwoods.GoXam.Link).Compare
        Dim linkModelX As StreamLink = TryCast(x.Data, StreamLink)
        Dim linkModelY As StreamLink = TryCast(y.Data, StreamLink)

        If linkModelX Is Nothing OrElse linkModelY Is Nothing Then
            Throw New ArgumentException("Impossible de comparer avec ceux deux Links")
        End If
        Dim modelX As Model.Stream = TryCast(linkModelX.Data, Model.Stream)
        Dim modelY As Model.Stream = TryCast(linkModelY.Data, Model.Stream)

        If modelX Is Nothing OrElse modelY Is Nothing Then
            Throw New ArgumentException("Impossible de comparer avec ceux deux Links")
        End If

        If modelX.TrunkBranchOrBypass = TrunkBranchOrBypass.Bypass OrElse modelY.TrunkBranchOrBypass = TrunkBranchOrBypass.Bypass Then
            Throw New ArgumentException("Impossible de comparer avec un un Link de type Bypass")
        End If

        ' Equal creation times compare as 0, so the relative order of such links depends on the
        ' sort algorithm used.
        Return modelX.CreationTime.CompareTo(modelY.CreationTime)
    End Function
End Class
End Namespace
