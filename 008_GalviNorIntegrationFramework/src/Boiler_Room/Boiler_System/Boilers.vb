' Holds a list of boilers and answers filtered name queries about what each boiler is linked to: a
' blowdown, a deaerator, an economizer or a feed-water source. NameList maps a filter kind to one
' private enumerator. Each enumerator walks the inherited marrList, skips Nothing entries and
' returns a new list of names. These names are for boilers that match the given reference name,
' have no link, or link to something else. ReferenceRenamed keeps those links consistent when a
' referenced item is renamed. The copy constructor duplicates the entries one by one.
#Region "Imports"

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Util
Imports GalviNor.Combustion

#End Region

Namespace Boiler_Room.Boiler_System
'''' <summary>
'''' Contains a list of Boiler type , provides additionnal helper functions that deal with list of Boiler
'''' </summary>
<Serializable(), CLSCompliantAttribute(True)> _
Public Class Boilers
    Inherits GalviNor.Integration.Framework.BaseFramework.EquipmentList(Of Boiler)

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copies each entry through Boiler's own copy constructor, passing CopyReferences along.
    ''' Nothing entries are kept as Nothing, so positions match the source list. A Nothing source
    ''' leaves the new collection empty.
    ''' </summary>
    Public Sub New(ByVal Boilers As Boilers, Optional ByVal CopyReferences As Boolean = True)
        Me.New()
        If Boilers Is Nothing Then Exit Sub
        For Each Boiler As Boiler In Boilers
            If Boiler IsNot Nothing Then
                Me.Add(New Boiler(Boiler, CopyReferences))
            Else
                Me.Add(Nothing)
            End If
        Next
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Passes an empty name, so the matching filters compare each boiler's link against an empty
    ''' string rather than a real reference.
    ''' </summary>
    Public Overloads Function NameList(ByVal NameFilter As enumNameFilterType) As List(Of String)
        Return Me.NameList(NameFilter, "")
    End Function


    ''' <summary>
    ''' Each filter kind has its own enumerator. Any kind not listed falls back to the base NameList
    ''' overload that takes no filter, so Name is ignored in that case.
    ''' </summary>
    Public Overloads Function NameList(ByVal NameFilter As enumNameFilterType, ByVal Name As String) As List(Of String)
        Select Case NameFilter
            Case enumNameFilterType.BlowdownName
                Return BlowdownEnumerate(Name)
            Case enumNameFilterType.DeaeratorName
                Return DeaeratorEnumerate(Name)
            Case enumNameFilterType.EconomizerName
                Return EconomizerEnumerate(Name)
            Case enumNameFilterType.FeedWaterName
                Return FeedWaterEnumerate(Name)
            Case enumNameFilterType.NoBlowdown
                Return NoBlowdownEnumerate(Name)
            Case enumNameFilterType.NoDeaerator
                Return NoDeaeratorEnumerate(Name)
            Case enumNameFilterType.NoEconomizer
                Return NoEconomizerEnumerate(Name)
            Case enumNameFilterType.NoFeedWater
                Return NoFeedWaterEnumerate(Name)
                'Disabled
            Case enumNameFilterType.DisabledDeaerator
                Return DisabledDeaeratorEnumerate(Name)
            Case enumNameFilterType.DisabledFeedWaterName
                Return DisabledFeedWaterEnumerate(Name)
            Case enumNameFilterType.DisabledBlowdown
                Return DisabledBlowdownEnumerate(Name)
            Case Else
                Return NameList()
        End Select
    End Function

    ''' <summary>
    ''' Combines the inner list's hash with every non-null boiler's hash by XOR. XOR ignores order,
    ''' and two boilers with equal hashes cancel out. For example, if the list holds boilers hashing
    ''' to 5 and 5, they contribute 5 Xor 5 = 0.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Dim hashCode As Integer = MyBase.marrList.GetHashCode
        For Each Boiler As Boiler In MyBase.marrList
            If Boiler IsNot Nothing Then hashCode = hashCode Xor Boiler.GetHashCode
        Next
        Return hashCode
    End Function

    Private Function BlowdownEnumerate(ByVal BlowdownName As String) As List(Of String)
        Dim list As New List(Of String)
        For Each Boiler As Boiler In marrList
            If Boiler IsNot Nothing Then
                ' String.Equals is an exact, case-sensitive ordinal match, so "B1" and "b1" are
                ' different blowdowns here.
                If Boiler.BlowdownName.Equals(BlowdownName) Then
                    list.Add(Boiler.Name)
                End If
            End If
        Next
        Return list
    End Function

    Private Function NoBlowdownEnumerate(ByVal BlowdownName As String) As List(Of String)
        Dim list As New List(Of String)
        For Each Boiler As Boiler In marrList
            If Boiler IsNot Nothing Then
                ' Keeps boilers already linked to this blowdown as well as unlinked ones. For
                ' example, with boiler A on "B1", B with no blowdown and C on "B2", a call with
                ' "B1" returns A and B.
                If (Boiler.BlowdownName.Equals(BlowdownName)) Or IsNullOrEmptyString(Boiler.BlowdownName) Then
                    list.Add(Boiler.Name)
                End If
            End If
        Next
        Return list
    End Function

    Private Function DeaeratorEnumerate(ByVal DeaeratorName As String) As List(Of String)
        Dim list As New List(Of String)
        For Each Boiler As Boiler In marrList
            If Boiler IsNot Nothing Then
                ' The deaerator name only counts when a deaerator is in place. A leftover name on
                ' a boiler without one does not match.
                If Boiler.DeaeratorName.Equals(DeaeratorName) And Boiler.HasDeaeratorInPlace Then
                    list.Add(Boiler.Name)
                End If
            End If
        Next
        Return list
    End Function

    Private Function NoDeaeratorEnumerate(ByVal DeaeratorName As String) As List(Of String)
        Dim list As New List(Of String)
        For Each Boiler As Boiler In marrList
            If Boiler IsNot Nothing Then
                ' A boiler with a deaerator in place but an empty name matches neither branch.
                ' Such a boiler is left out, while unlinked boilers without a deaerator are
                ' included.
                If (Boiler.HasDeaeratorInPlace And Boiler.DeaeratorName.Equals(DeaeratorName)) _
                    Or (Not Boiler.HasDeaeratorInPlace And IsNullOrEmptyString(Boiler.DeaeratorName)) Then
                    list.Add(Boiler.Name)
                End If
            End If
        Next
        Return list
    End Function

    Private Function DisabledDeaeratorEnumerate(ByVal DeaeratorName As String) As List(Of String)
        Dim list As New List(Of String)
        For Each Boiler As Boiler In marrList
            If Boiler IsNot Nothing Then
                ' Returns boilers that have a deaerator in place and are linked to some deaerator
                ' other than the given one.
                If Boiler.HasDeaeratorInPlace And Not IsNullOrEmptyString(Boiler.DeaeratorName) Then
                    If Not Boiler.DeaeratorName.Equals(DeaeratorName) Then
                        list.Add(Boiler.Name)
                    End If
                End If
            End If
        Next
        Return list
    End Function

    Private Function DisabledBlowdownEnumerate(ByVal BlowdownName As String) As List(Of String)
        Dim list As New List(Of String)
        For Each Boiler As Boiler In marrList
            If Boiler IsNot Nothing Then
                ' Returns boilers linked to a blowdown other than the given one. Unlinked boilers
                ' are not returned.
                If Not IsNullOrEmptyString(Boiler.BlowdownName) Then
                    If Not Boiler.BlowdownName.Equals(BlowdownName) Then
                        list.Add(Boiler.Name)
                    End If
                End If
            End If
        Next
        Return list
    End Function

    Private Function EconomizerEnumerate(ByVal EconomizerName As String) As List(Of String)
        Dim list As New List(Of String)
        For Each Boiler As Boiler In marrList
            If Boiler IsNot Nothing Then
                If Boiler.EconomizerName.Equals(EconomizerName) Then
                    list.Add(Boiler.Name)
                End If
            End If
        Next
        Return list
    End Function

    Private Function NoEconomizerEnumerate(ByVal EconomizerName As String) As List(Of String)
        Dim list As New List(Of String)
        For Each Boiler As Boiler In marrList
            If Boiler IsNot Nothing Then
                ' Unlinked boilers burning electric fuel are excluded. A boiler already linked to
                ' this economizer is kept whatever its fuel.
                If (Boiler.EconomizerName.Equals(EconomizerName)) _
                    Or (IsNullOrEmptyString(Boiler.EconomizerName) And Not Fuel.Fuels.IsFuelElectric(Boiler.Fuel)) Then
                    list.Add(Boiler.Name)
                End If
            End If
        Next
        Return list
    End Function

    Private Function FeedWaterEnumerate(ByVal FeedWaterName As String) As List(Of String)
        Dim list As New List(Of String)
        ' Iterates as BaseEquipment and branches on EquipmentType, so both boiler and deaerator
        ' entries in the inner list are handled. Any other type is skipped. A boiler only counts
        ' when it has no deaerator in place.
        For Each Equipment As BaseEquipment In MyBase.marrList
            If Equipment IsNot Nothing Then
                If Equipment.EquipmentType = BaseEquipmentType.BOILER Then
                    If Not (CType(Equipment, Boiler).HasDeaeratorInPlace) _
                        And (CType(Equipment, Boiler).FeedWaterName.Equals(FeedWaterName)) Then
                        list.Add(Equipment.Name)
                    End If
                ElseIf Equipment.EquipmentType = BaseEquipmentType.DEAERATOR Then
                    If CType(Equipment, Deaerator).FeedWaterName.Equals(FeedWaterName) Then
                        list.Add(Equipment.Name)
                    End If
                End If
            End If
        Next
        Return list
    End Function

    Private Function NoFeedWaterEnumerate(ByVal FeedWaterName As String) As List(Of String)
        Dim list As New List(Of String)
        For Each Equipment As BaseEquipment In MyBase.marrList
            If Equipment IsNot Nothing Then
                If Equipment.EquipmentType = BaseEquipmentType.BOILER Then
                    Dim Boiler As Boiler = Equipment
                    ' A boiler qualifies if its feed-water name matches, or if it has a deaerator
                    ' in place with no deaerator name. That second case holds whatever its
                    ' feed-water name is.
                    If (Boiler.FeedWaterName.Equals(FeedWaterName)) _
                        Or (IsNullOrEmptyString(Boiler.DeaeratorName) And (Boiler.HasDeaeratorInPlace)) Then
                        list.Add(Equipment.Name)
                    End If
                ElseIf Equipment.EquipmentType = BaseEquipmentType.DEAERATOR Then
                    Dim Deaerator As Deaerator = Equipment
                    ' Deaerators qualify when they are linked to this feed-water source or to none
                    ' at all.
                    If (Deaerator.FeedWaterName.Equals(FeedWaterName)) _
                        Or (IsNullOrEmptyString(Deaerator.FeedWaterName)) Then
                        list.Add(Equipment.Name)
                    End If
                End If
            End If
        Next
        Return list
    End Function

    Private Function DisabledFeedWaterEnumerate(ByVal FeedWaterName As String) As List(Of String)
        Dim list As New List(Of String)
        For Each Equipment As BaseEquipment In MyBase.marrList
            If Equipment IsNot Nothing Then
                If Equipment.EquipmentType = BaseEquipmentType.BOILER Then
                    ' The first test adds boilers without a deaerator that are linked to a
                    ' different feed-water source. The second test adds any boiler that names a
                    ' deaerator. For example, a boiler without a deaerator on "FW2", queried with
                    ' "FW1", is added once even if it also carries a deaerator name.
                    If Not (CType(Equipment, Boiler).HasDeaeratorInPlace) _
                        And Not IsNullOrEmptyString(CType(Equipment, Boiler).FeedWaterName) Then
                        If Not CType(Equipment, Boiler).FeedWaterName.Equals(FeedWaterName) Then list.Add(Equipment.Name)
                    End If
                    ' This check adds the boiler only when the check above has not already added it.
                    If Not IsNullOrEmptyString(CType(Equipment, Boiler).DeaeratorName) AndAlso Not list.Contains(Equipment.Name) Then list.Add(Equipment.Name)
                End If
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' Replaces every link equal to OldName with NewName. HasDeaeratorInPlace decides whether
    ''' DeaeratorName or FeedWaterName is updated, so a boiler with a deaerator in place keeps its
    ''' FeedWaterName even when it equals OldName. The VB = operator treats Nothing and an empty
    ''' string as equal. For example, renaming "E1" to "E2" moves every boiler on economizer "E1" to
    ''' "E2".
    ''' </summary>
    Public Sub ReferenceRenamed(ByVal OldName As String, ByVal NewName As String)
        For Each Boiler As Boiler In marrList
            If Boiler IsNot Nothing Then
                If Boiler.BlowdownName = OldName Then Boiler.BlowdownName = NewName
                If Boiler.EconomizerName = OldName Then Boiler.EconomizerName = NewName
                If Boiler.HasDeaeratorInPlace Then
                    If Boiler.DeaeratorName = OldName Then Boiler.DeaeratorName = NewName
                Else : If Boiler.FeedWaterName = OldName Then Boiler.FeedWaterName = NewName
                End If
            End If
        Next
    End Sub

#End Region

End Class

End Namespace
