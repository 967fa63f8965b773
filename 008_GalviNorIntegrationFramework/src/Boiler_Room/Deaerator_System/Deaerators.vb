' Holds a list of deaerators and answers name queries that filter equipment by feed-water name.
' The copy constructor rebuilds the list entry by entry, and the hash folds every non-null entry
' into one code. The NameList overloads route a filter kind to one of three private scans over the
' shared marrList. ReferenceRenamed keeps those feed-water names in step when a referenced item is
' renamed, which the scans rely on because they compare names by exact text.
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Collections.Generic

Namespace Boiler_Room.Deaerator_System

    ''' <summary>
    ''' List of common deaerator.
    ''' Can be used as a key list in dictionary
    ''' </summary>
    <System.Serializable()> _
    <System.CLSCompliant(True)> _
    Public Class Deaerators
        Inherits EquipmentList(Of Deaerator)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Null entries are kept as Nothing so positions match the source. Every other entry is
        ''' rebuilt through the Deaerator copy constructor, with CopyReferences passed through. A
        ''' Nothing source leaves the new list empty.
        ''' </summary>
        Public Sub New(ByVal Deaerators As Deaerators, Optional ByVal CopyReferences As Boolean = True)
            Me.New()
            If Deaerators Is Nothing Then Exit Sub
            For Each d As Deaerator In Deaerators
                If d Is Nothing Then
                    Me.Add(Nothing)
                Else
                    Me.Add(New Deaerator(d, CopyReferences))
                End If
            Next
        End Sub

        ''' <summary>
        ''' Starts from marrList's own hash code and XORs in each non-null entry's hash. XOR ignores
        ''' order, and entries with equal hashes cancel: hashes 5 and 3 contribute 6, while 5 and 5
        ''' contribute 0.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim code As Integer = marrList.GetHashCode
            For Each de As Deaerator In Me.marrList
                If Not de Is Nothing Then
                    code = code Xor de.GetHashCode
                End If
            Next
            Return code
        End Function

        ''' <summary>
        ''' Same as the two-argument overload with an empty name.
        ''' </summary>
        Public Overloads Function NameList(ByVal NameFilter As BaseFramework.enumNameFilterType) As IList(Of String)
            Return Me.NameList(NameFilter, String.Empty)
        End Function

        Public Overloads Function NameList(ByVal NameFilter As BaseFramework.enumNameFilterType, ByVal Name As String) As List(Of String)
            Select Case NameFilter
                Case BaseFramework.enumNameFilterType.FeedWaterName
                    Return FeedWaterEnumerate(Name)
                Case BaseFramework.enumNameFilterType.NoFeedWater
                    Return NoFeedWaterEnumerate(Name)
                Case BaseFramework.enumNameFilterType.DisabledFeedWaterName
                    Return Me.DisabledFeedWaterEnumerate(Name)
            End Select
            ' Filter kinds not handled above fall back to the base NameList, without a name.
            Return Me.NameList()
        End Function

        ''' <summary>
        ''' Collects boilers without a deaerator in place, and deaerators whose feed-water name
        ''' equals FeedWaterName under ordinal String.Equals. And evaluates both operands, so each
        ''' boiler's FeedWaterName must be non-null even when HasDeaeratorInPlace is true. The same
        ''' holds for each deaerator's FeedWaterName.
        ''' </summary>
        Private Function FeedWaterEnumerate(ByVal FeedWaterName As String) As List(Of String)
            Dim lst As New List(Of String)
            For Each eq As BaseEquipment In Me.marrList
                If Not eq Is Nothing Then
                    If eq.EquipmentType = BaseFramework.BaseEquipmentType.BOILER Then
                        If Not DirectCast(eq, Boiler_System.Boiler).HasDeaeratorInPlace And DirectCast(eq, Boiler_System.Boiler).FeedWaterName.Equals(FeedWaterName) Then lst.Add(eq.Name)
                    ElseIf eq.EquipmentType = BaseFramework.BaseEquipmentType.DEAERATOR Then
                        If DirectCast(eq, Deaerator).FeedWaterName.Equals(FeedWaterName) Then lst.Add(eq.Name)
                    End If
                End If
            Next
            Return lst
        End Function

        ''' <summary>
        ''' Returns deaerators already tied to a different feed water, and skips boilers. For
        ''' example, with entries on FW1, FW2 and none, a query for FW1 yields only the FW2 entry.
        ''' </summary>
        Private Function DisabledFeedWaterEnumerate(ByVal FeedWaterName As String) As List(Of String)
            Dim lst As New List(Of String)
            For Each eq As BaseEquipment In Me.marrList
                If Not eq Is Nothing Then
                    If eq.EquipmentType = BaseFramework.BaseEquipmentType.DEAERATOR Then
                        If Not Util.IsNullOrEmptyString(DirectCast(eq, Deaerator).FeedWaterName) Then
                            If Not DirectCast(eq, Deaerator).FeedWaterName.Equals(FeedWaterName) Then lst.Add(eq.Name)
                        End If
                    End If
                End If
            Next
            Return lst
        End Function

        ''' <summary>
        ''' Collects entries that are unassigned or already on FeedWaterName. OrElse checks for an
        ''' empty name first, so a null name never reaches Equals. Boilers are included only if no
        ''' deaerator is in place.
        ''' </summary>
        Private Function NoFeedWaterEnumerate(ByVal FeedWaterName As String) As List(Of String)
            Dim lst As New List(Of String)
            For Each eq As BaseEquipment In Me.marrList
                If Not eq Is Nothing Then
                    If eq.EquipmentType = BaseFramework.BaseEquipmentType.BOILER Then
                        Dim bl As Boiler_System.Boiler = DirectCast(eq, Boiler_System.Boiler)
                        If Not bl.HasDeaeratorInPlace And (Util.IsNullOrEmptyString(bl.FeedWaterName) OrElse bl.FeedWaterName.Equals(FeedWaterName)) Then lst.Add(eq.Name)
                    ElseIf eq.EquipmentType = BaseFramework.BaseEquipmentType.DEAERATOR Then
                        Dim de As Deaerator = DirectCast(eq, Deaerator)
                        If Util.IsNullOrEmptyString(de.FeedWaterName) OrElse de.FeedWaterName.Equals(FeedWaterName) Then lst.Add(eq.Name)
                    End If
                End If
            Next
            Return lst
        End Function

        ''' <summary>
        ''' Change the all reference from old name to the new one
        ''' </summary>
        Public Sub ReferenceRenamed(ByVal OldName As String, ByVal NewName As String)
            ' Updates in place each deaerator whose FeedWaterName equals OldName under VB's =
            ' comparison, and skips null entries.
            For Each d As Deaerator In Me.marrList
                If Not d Is Nothing Then
                    If d.FeedWaterName = OldName Then
                        d.FeedWaterName = NewName
                    End If
                End If
            Next
        End Sub


    End Class

End Namespace
