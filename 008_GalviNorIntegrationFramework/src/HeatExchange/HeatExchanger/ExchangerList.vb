' Keeps a serializable list of structExchanger values and adds lookups by exchanger name.
' Contains, Find, IndexOf and Remove each scan marrList from the start. They skip entries whose
' ExchangerName is Nothing, compare with case-sensitive String.Equals and act on the first match
' only. The copy constructor and AddRange add elements one at a time in source order, and
' ToEquipmentNameList turns every entry into a single name.
Namespace HeatExchange.HeatExchanger
    <Serializable()> Public Class ExchangerList
        Inherits GalviNor.Integration.Framework.BaseFramework.BaseList(Of structExchanger)

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Copie As ExchangerList)
            ' A Nothing source is allowed and leaves the new list empty instead of throwing.
            If Copie Is Nothing Then Exit Sub
            For Each TempExchanger As structExchanger In Copie
                AddT(TempExchanger)
            Next
        End Sub

#End Region

#Region " Methods "

        Public Overloads Sub AddRange(ByVal List As ExchangerList)
            For Each Exchanger As structExchanger In List
                Me.Add(Exchanger)
            Next
        End Sub
        Public Overloads Function Contains(ByVal Name As String) As Boolean
            For Each Exchanger As structExchanger In marrList
                If Not (Exchanger.ExchangerName Is Nothing) Then
                    If Exchanger.ExchangerName.Equals(Name) Then
                        Return True
                    End If
                End If
            Next
            Return False
        End Function
        ''' <summary>
        ''' With no match, Return Nothing yields the default value of structExchanger.
        ''' </summary>
        Public Overloads Function Find(ByVal Name As String) As structExchanger
            For Each Exchanger As structExchanger In marrList
                If Not (Exchanger.ExchangerName Is Nothing) Then
                    If Exchanger.ExchangerName.Equals(Name) Then
                        Return Exchanger
                    End If
                End If
            Next
            Return Nothing
        End Function
        Public Overloads Function IndexOf(ByVal Name As String) As Integer
            For I As Integer = 0 To marrList.Count - 1
                If Not marrList.Item(I).ExchangerName Is Nothing Then
                    If marrList.Item(I).ExchangerName.Equals(Name) Then Return I
                End If
            Next
            Return -1
        End Function
        Public Overloads Sub Remove(ByVal Name As String)
            Dim Index As Integer = IndexOf(Name)
            ' Only the first entry with that name is removed; later duplicates stay, and an
            ' unknown name does nothing.
            If Index > -1 Then marrList.RemoveAt(Index)
        End Sub
        ''' <summary>Return the list of equipment name (component name), i.e. mixers.
        ''' If the system selection is air compressor, then the equipement name is the exchanger name.</summary>
        Public Function ToEquipmentNameList() As List(Of String)

            ' One name is added per exchanger in list order, so result indices line up with
            ' marrList even when a name is Nothing.
            Dim result As New List(Of String)
            For Each e As structExchanger In marrList

                If (e.SystemSelection = Integration.Framework.BaseFramework.enumSystemSelection.CompressorAir) Then
                    result.Add(e.ExchangerName)
                Else
                    result.Add(e.ExtractedEquipmentName)
                End If
            Next

            Return result

        End Function

#End Region

    End Class
End Namespace
