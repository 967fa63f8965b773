' Holds a serializable list of water heaters built on EquipmentList. It adds deep copying, a
' content-based hash, and queries that filter heaters by content type (water or oil) or by
' economizer link. The filtered NameList overload sends economizer filters to the two private
' enumerators. ReferenceRenamed keeps those links valid when an economizer is renamed. Every query
' skips Nothing entries, which the copy constructor keeps in place.
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util

Namespace Boiler_Room.WaterHeater_System

    <Serializable>
    Public Class WaterHeaters
        Inherits EquipmentList(Of WaterHeater)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Rebuilds each heater through the WaterHeater constructor that takes an IWaterHeater.
        ''' Nothing entries are added as Nothing, so positions match the source list. A Nothing
        ''' source gives an empty list.
        ''' </summary>
        Public Sub New(ByVal Heaters As WaterHeaters, Optional ByVal CopyReferences As Boolean = True)
            Me.New()
            If Heaters Is Nothing Then Exit Sub
            For Each Onewatheater As WaterHeater In Heaters
                If Onewatheater Is Nothing Then
                    Add(Nothing)
                Else
                    Add(New WaterHeater(CType(Onewatheater, IWaterHeater)))
                End If
            Next
        End Sub
        ''' <summary>
        ''' Starts from the inner list's own hash, then XORs in the hash of each non-null heater;
        ''' null entries leave the value unchanged.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hashCode As Integer = marrList.GetHashCode()
            For Each Onewatheater As WaterHeater In marrList
                If Onewatheater IsNot Nothing Then hashCode = hashCode Xor Onewatheater.GetHashCode()
            Next
            Return hashCode
        End Function

        ''' <summary>
        ''' Returns True at the first oil heater found; an empty or all-Nothing list gives False.
        ''' </summary>
        Public Function ContainsOilHeater() As Boolean
            For Each OneWaterHeater As IWaterHeater In marrList
                If OneWaterHeater Is Nothing Then Continue For
                If OneWaterHeater.ContentType = enumWaterHeaterContentType.Oil Then Return True
            Next
            Return False
        End Function

        Public Function ContainsWaterHeater() As Boolean
            For Each OneWaterHeater As IWaterHeater In marrList
                If OneWaterHeater Is Nothing Then Continue For
                If OneWaterHeater.ContentType = enumWaterHeaterContentType.Water Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Collects the names of water-content heaters only, in list order; oil heaters and Nothing
        ''' entries are left out.
        ''' </summary>
        Public Function WaterHeaterNameList() As List(Of String)

            Dim arrResult As New List(Of String)
            For Each OneWaterHeater As IWaterHeater In marrList
                If OneWaterHeater Is Nothing Then Continue For
                If OneWaterHeater.ContentType = enumWaterHeaterContentType.Water Then arrResult.Add(OneWaterHeater.Name)
            Next
            Return arrResult

        End Function

        Public Function OilHeaterNameList() As List(Of String)
            Dim arrResult As New List(Of String)
            For Each OneWaterHeater As IWaterHeater In marrList
                If OneWaterHeater Is Nothing Then Continue For
                If OneWaterHeater.ContentType = enumWaterHeaterContentType.Oil Then arrResult.Add(OneWaterHeater.Name)
            Next
            Return arrResult

        End Function

        ''' <summary>
        ''' Matches with String.Equals, so the comparison is exact and case-sensitive; "E1" does not
        ''' match "e1".
        ''' </summary>
        Private Function EconomizerEnumerate(ByVal EconomizerName As String) As List(Of String)
            Dim arrNames As New List(Of String)

            For Each OneWaterHeater As WaterHeater In marrList
                If OneWaterHeater Is Nothing Then Continue For
                If OneWaterHeater.EconomizerName.Equals(EconomizerName) Then arrNames.Add(OneWaterHeater.Name)
            Next
            Return arrNames
        End Function

        ''' <summary>
        ''' Takes heaters linked to the given economizer plus unlinked heaters whose fuel is not
        ''' electric. For example, with "E1": A linked to "E1", B unlinked on gas, C unlinked
        ''' electric gives A and B.
        ''' </summary>
        Private Function NoEconomizerEnumerate(ByVal EconomizerName As String) As List(Of String)
            Dim arrNames As New List(Of String)

            For Each OneWaterHeater As WaterHeater In marrList
                If OneWaterHeater Is Nothing Then Continue For
                If OneWaterHeater.EconomizerName.Equals(EconomizerName) Or _
                    (IsNullOrEmptyString(OneWaterHeater.EconomizerName) And Not Fuels.IsFuelElectric(OneWaterHeater.Fuel)) Then arrNames.Add(OneWaterHeater.Name)
            Next
            Return arrNames
        End Function

        ''' <summary>
        ''' Changes only the economizer link, never the heater names. VB's = operator treats Nothing
        ''' and "" as equal here.
        ''' </summary>
        Public Overloads Sub ReferenceRenamed(ByVal OldName As String, ByVal NewName As String)
            For Each OneWaterHeater As WaterHeater In marrList
                If OneWaterHeater Is Nothing Then Continue For
                If OneWaterHeater.EconomizerName = OldName Then OneWaterHeater.EconomizerName = NewName
            Next

        End Sub

        ''' <summary>
        ''' Passes "" as the name, so the economizer filter matches heaters whose EconomizerName
        ''' equals "".
        ''' </summary>
        Public Overloads Function NameList(ByVal NameFilter As enumNameFilterType) As List(Of String)
            Return NameList(NameFilter, "")
        End Function

        Public Overloads Function NameList(ByVal NameFilter As enumNameFilterType, ByVal Name As String) As List(Of String)
            Select Case NameFilter
                Case enumNameFilterType.EconomizerName
                    Return EconomizerEnumerate(Name)
                Case enumNameFilterType.NoEconomizer
                    Return NoEconomizerEnumerate(Name)
                ' Any other filter ignores Name and returns the base class's unfiltered NameList.
                Case Else
                    Return NameList()
            End Select
        End Function

    End Class

End Namespace
