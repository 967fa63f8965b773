' Keeps a serializable list of Oilcooler entries. The copy constructor adds a new Oilcooler built
' from each source entry with CopyReferences set to True, so stream names carry over, and the hash
' code XORs every non-null entry into the hash of the underlying list.
Namespace Refrigeration
    <Serializable()> Public Class Oilcoolers
        Inherits BaseFramework.EquipmentList(Of Oilcooler)

#Region " Constructors "

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Copy Constructor
        ''' </summary>
        ''' <param name="Oilcoolers"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Oilcoolers As Oilcoolers)
            Me.New()

            ' A Nothing source leaves the new list empty.
            If (Oilcoolers Is Nothing) Then Exit Sub

            For Each Equipment As Oilcooler In Oilcoolers
                Me.Add(New Oilcooler(Equipment, True))
            Next
        End Sub

#End Region

        Public Overrides Function GetHashCode() As Integer
            Dim HashCode As Integer
            HashCode = marrList.GetHashCode
            For Each Equipment As Oilcooler In marrList
                ' Nothing entries are skipped and add nothing to the hash.
                If (Not Equipment Is Nothing) Then
                    HashCode = HashCode Xor Equipment.GetHashCode
                End If
            Next
            Return HashCode
        End Function
    End Class
End Namespace
