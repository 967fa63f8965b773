' Holds a list of furnace economizers and answers questions about the chains they form, where each
' economizer names the next one it feeds through NextEconomizer. The shared functions walk any
' equipment list backwards along those links: the recursive upstream search marks visited items
' with RecursiveFlag, so ResetRecursiveFlag must run before each new search. The NameList
' overloads pick one of these name filters. The instance methods do the same kind of link work on
' the held list, and also handle renames and hashing.
Option Explicit On
Option Strict On

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util
Namespace ThermalEquipment.Economizer
<Serializable>
<CLSCompliant(True)>
Public Class Economizers
    Inherits EquipmentList(Of FurnaceEconomizer)
#Region "Constructors"
    ''' <summary>
    ''' Default constructor for Object Serialization
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub
    'Copy Constructor
    Public Sub New(ByVal Economizers As Economizers, Optional ByVal CopyReferences As Boolean = True)
        ' Deep-copies each economizer, passing CopyReferences on to it. A Nothing entry is kept as
        ' a Nothing slot, so positions match the source list.
        MyClass.New()
        If Economizers Is Nothing Then Return
        For Each Economizer As IFurnaceEconomizer In Economizers
            If Economizer IsNot Nothing Then
                Add(New FurnaceEconomizer(Economizer, CopyReferences))
            Else
                Add(Nothing)
            End If
        Next
    End Sub
#End Region
#Region "Shared Methods"
    Private Shared Sub ResetRecursiveFlag(ByVal List As IEnumerable(Of BaseEquipment))
        ' Each element is treated as a FurnaceEconomizer here.
        For Each Economizer As FurnaceEconomizer In List
            If Economizer IsNot Nothing Then
                Economizer.RecursiveFlag = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Create a function to check if removing a economizer will break the 
    ''' output stream from any other economizer in the chain
    ''' </summary>
    ''' <param name="List">list of economizers from thermal context</param>
    ''' <param name="Name">The name of economizer to delete</param>
    ''' <returns>a list of output streams of economizers affected by deleting a particular furnace</returns>
    Public Shared Function WhoLinksToThisEconomizer(ByVal List As IEnumerable(Of BaseEquipment), ByVal Name As String) As List(Of String)
        ' StreamNames gathers every economizer found at any depth. tempstreams holds only this
        ' level's direct feeders, which are searched next.
        Dim StreamNames As New List(Of String)
        Dim tempstreams As New List(Of String)
        For Each economizer As FurnaceEconomizer In List
            If economizer IsNot Nothing Then
                ' The flag check stops an economizer from being counted twice, and it ends the
                ' recursion when links form a cycle. Flags are not cleared here, so the caller
                ' must reset them first.
                If economizer.NextEconomizer.Equals(Name) And Not economizer.RecursiveFlag Then
                    tempstreams.Add(economizer.Name)
                    StreamNames.Add(economizer.Name)
                    economizer.RecursiveFlag = True
                End If
            End If
        Next
        ' Example: with A→B→C, a search for C finds B here, and the recursive call on B adds A,
        ' giving [B, A].
        For Each strAda As String In tempstreams
            StreamNames.AddRange(Economizers.WhoLinksToThisEconomizer(List, strAda))
        Next
        Return StreamNames
    End Function
    Public Shared Function EconomizerNameEnumerate(ByVal List As IEnumerable(Of BaseEquipment), ByVal EconomizerName As String) As List(Of String)
        Dim strNoms As New List(Of String)
        For Each Economizer As IFurnaceEconomizer In List
            If Economizer IsNot Nothing Then
                ' Only direct feeders are returned, one level deep. No flags are used.
                If Economizer.NextEconomizer.Equals(EconomizerName) Then
                    strNoms.Add(Economizer.Name)
                End If
            End If
        Next
        Return strNoms
    End Function
    Public Shared Function NoEconomizerNameEnumerate(ByVal List As IEnumerable(Of BaseEquipment), ByVal EconomizerName As String) As List(Of String)
        Dim strNoms As New List(Of String)
        For Each Economizer As IFurnaceEconomizer In List
            If Economizer IsNot Nothing Then
                If Economizer.EquipmentType = BaseEquipmentType.FURNACEECONOMIZER Then
                    ' An economizer is kept when it is not the named one and it either has no next
                    ' economizer yet or already points at the named one. Both operators evaluate
                    ' both sides.
                    If (Not Economizer.Name.Equals(EconomizerName) And (IsNullOrEmptyString(Economizer.NextEconomizer) Or Economizer.NextEconomizer = EconomizerName)) Then
                        strNoms.Add(Economizer.Name)
                    End If
                End If
            End If
        Next
        Return strNoms
    End Function
    ''' <summary>
    ''' This function would generate the exclusion list.  In case of economizer one can only connect a economizer to the
    ''' downstream economizer without creating a loop.
    ''' </summary>
    Public Shared Function GenerateExclusionList(ByVal List As IEnumerable(Of BaseEquipment), ByVal Name As String) As List(Of String)
        Dim ExclusionList As New List(Of String)
        Dim EconomizerList As New List(Of String)
        For Each Economizer As IFurnaceEconomizer In List
            If Economizer IsNot Nothing Then
                'Need to find out for each furnace, using a recursive function if any of the economizer from its list of economizer
                'feeds its output to the "input economizer". Then we have to add that economizer into exclusion list.
                ResetRecursiveFlag(List)
                ' Flags are reset on each pass because marks left by the previous search would cut
                ' this one short. The result is every economizer that feeds this one, directly or
                ' through others.
                EconomizerList = Economizers.WhoLinksToThisEconomizer(List, Economizer.Name)
                ' If Name feeds this economizer, this economizer is downstream of Name, and
                ' pointing Name at it would close a loop. Example: with A→B→C and Name A, both B
                ' and C are excluded but A is not.
                If EconomizerList.Contains(Name) Then
                    'Add this furnace (Economizer.name) to the exclusion list
                    ExclusionList.Add(Economizer.Name)
                End If
            End If
        Next
        Return ExclusionList
    End Function
#End Region
    ''' <summary>
    ''' This is the instance form of EconomizerNameEnumerate, run over the held list. It appends to
    ''' the list it is given, creating one when Nothing is passed, and returns that same list.
    ''' </summary>
    Function SelectedEconomizerList(ByVal strNoms As List(Of String), ByVal EconomizerName As String) As List(Of String)
        If strNoms Is Nothing Then strNoms = New List(Of String)
        For Each Economizer As FurnaceEconomizer In marrList
            If Economizer IsNot Nothing Then
                If Economizer.NextEconomizer.Equals(EconomizerName) Then
                    strNoms.Add(Economizer.Name)
                End If
            End If
        Next
        Return strNoms
    End Function

    Overloads Shared Function NameList(ByVal List As IEnumerable(Of BaseEquipment), ByVal Name As String) As IList(Of String)
        ' Given only a name, the NoEconomizer filter is used.
        Return Economizers.NameList(List, enumNameFilterType.NoEconomizer, Name)
    End Function
    Overloads Shared Function NameList(ByVal List As IEnumerable(Of BaseEquipment), ByVal NameFilter As enumNameFilterType) As IList(Of String)
        Return Economizers.NameList(List, NameFilter, "")
    End Function
    Overloads Shared Function NameList(ByVal List As IEnumerable(Of BaseEquipment), ByVal NameFilter As enumNameFilterType, ByVal Name As String) As System.Collections.Generic.List(Of System.String)
        Select Case NameFilter
            Case enumNameFilterType.EconomizerName
                Return Economizers.EconomizerNameEnumerate(List, Name)
            Case enumNameFilterType.NoEconomizer
                Return Economizers.NoEconomizerNameEnumerate(List, Name)
            Case Else
                ' Any other filter routes back through the two-argument overload, so it behaves
                ' like NoEconomizer. The cast holds because that path returns a List.
                Return DirectCast(Economizers.NameList(List, Name), System.Collections.Generic.List(Of System.String))
        End Select
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' XOR makes the result independent of element order. Two elements with equal hashes cancel
        ' each other out.
        Dim intCode As Integer = marrList.GetHashCode
        For Each economizer As IFurnaceEconomizer In marrList
            If economizer IsNot Nothing Then
                intCode = intCode Xor economizer.GetHashCode
            End If
        Next
        Return intCode
    End Function

    Public Sub ReferenceRenamed(ByVal OldName As String, ByVal NewName As String)
        For Each economizer As IFurnaceEconomizer In marrList
            If economizer IsNot Nothing Then
                ' The next-economizer link and the stream name are checked separately, so one
                ' economizer can have both updated.
                If economizer.NextEconomizer = OldName Then
                    economizer.NextEconomizer = NewName
                End If
                If economizer.StreamName = OldName Then
                    economizer.StreamName = NewName
                End If
            End If
        Next
    End Sub
End Class
End Namespace
