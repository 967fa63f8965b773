' Adds name-based helpers to any sequence of equipment. Find scans in order and returns the first
' element whose Name equals the given name by case-sensitive String.Equals; it returns Nothing
' when the name is Nothing or when no element matches. NameList collects names in sequence order,
' skipping Nothing elements but keeping Nothing names.
Imports System.Runtime.CompilerServices
Namespace BaseFramework
Public Module CollectionSearching
    <Extension()> _
    Public Function Find(Of P As {Class, IEquipment})(ByVal List As IEnumerable(Of P), ByVal Name As String) As P
        If Name Is Nothing Then _
           Return Nothing

        For Each Element As IEquipment In List
            If Element.Name IsNot Nothing Then
                If Element.Name.Equals(Name) Then _
                    Return TryCast(Element, P)
            End If
        Next
        Return Nothing
    End Function
    <Extension()> _
    Public Function NameList(Of Q As {Class, IEquipment})(ByVal List As IEnumerable(Of Q)) As IList(Of String)
        Dim Name_List As New List(Of String)
        For Each Element As IEquipment In List
            If Element IsNot Nothing Then
                Name_List.Add(Element.Name)
            End If
        Next
        Return Name_List
    End Function
End Module
End Namespace
