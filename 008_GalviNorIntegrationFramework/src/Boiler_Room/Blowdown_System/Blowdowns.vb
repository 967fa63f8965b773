' Keeps a list of Blowdown objects, with a deep-copy constructor, a lookup by name, and a way to
' carry stream renames into each blowdown's exchangers.
Imports System
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Namespace Boiler_Room.Blowdown_System
    <Serializable()>
    <CLSCompliant(True)>
    <XmlInclude(GetType(Blowdown))>
    Public Class Blowdowns
        Inherits EquipmentList(Of Blowdown)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A Nothing source leaves the list empty. Each element is copied with the same
        ''' CopyReferences choice, and Nothing entries stay Nothing so positions match the source.
        ''' </summary>
        Public Sub New(ByVal Blowdowns As Blowdowns, Optional ByVal CopyReferences As Boolean = True)
            Me.New()
            If Blowdowns Is Nothing Then Exit Sub
            For Each objBlowdown As Blowdown In Blowdowns
                If objBlowdown IsNot Nothing Then Me.Add(New Blowdown(objBlowdown, CopyReferences)) Else Me.Add(Nothing)
            Next
        End Sub

        ''' <inheritdoc />
        Public Overloads Function Contains(Name As String) As Boolean
            ' The name passes through SanitizeBlowdownName before the base lookup, so callers can
            ' pass it unsanitized.
            Return MyBase.Contains(BoilerRoomStringFunctions.SanitizeBlowdownName(Name))
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Combines the hash of the underlying list with each non-Nothing blowdown's hash by
            ' XOR.
            GetHashCode = marrList.GetHashCode
            For Each objblowdown As Blowdown In marrList
                If objblowdown IsNot Nothing Then GetHashCode = GetHashCode Xor objblowdown.GetHashCode
            Next
        End Function

        ''' <summary>
        ''' Replaces OldName with NewName wherever it is a flash or liquid stream name. Reading the
        ''' exchangers through their properties creates any that are missing. For example, S1 on
        ''' both streams becomes NewName on both.
        ''' </summary>
        Public Sub ReferenceRenamed(ByVal OldName As String, ByVal NewName As String)
            For Each objBlowdown As Blowdown In Me
                If objBlowdown IsNot Nothing Then
                    If objBlowdown.BlowdownFlash.StreamName = OldName Then objBlowdown.BlowdownFlash.StreamName = NewName
                    If objBlowdown.BlowdownLiquid.StreamName = OldName Then objBlowdown.BlowdownLiquid.StreamName = NewName
                End If
            Next
        End Sub

    End Class
End Namespace
