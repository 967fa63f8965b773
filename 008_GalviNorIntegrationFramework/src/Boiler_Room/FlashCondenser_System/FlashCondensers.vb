' Holds a list of flash condensers, copies it deeply, and renames deaerator and flash stream
' references across all its condensers.
Imports GalviNor.Integration.Framework.BaseFramework

Namespace Boiler_Room.FlashCondenser_System
<Serializable, CLSCompliant( True )>
Public Class FlashCondensers
    Inherits EquipmentList( Of FlashCondenser )

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A Nothing source gives an empty list. Nothing entries are kept as Nothing at the same
    ''' positions; every other entry is rebuilt through the FlashCondenser copy constructor.
    ''' </summary>
    Public Sub New( ByVal FlashCondensers As FlashCondensers,
                    Optional ByVal CopyReferences As Boolean = True )
        MyBase.new()
        If FlashCondensers Is Nothing Then
            Exit Sub
        Else
            For Each flash As FlashCondenser In FlashCondensers
                If flash IsNot Nothing Then
                    Me.Add( New FlashCondenser( CType( flash, IFlashCondenser ), CopyReferences ) )
                Else
                    Me.Add( Nothing )
                End If
            Next
        End If
    End Sub
#End Region

#Region "Public methods"

    ''' <summary>
    ''' Both names are checked independently, so a condenser whose deaerator and stream share the
    ''' old name gets both renamed.
    ''' </summary>
    Public Sub ReferenceRenamed( ByVal OldName As String, ByVal NewName As String )
        For Each obj As FlashCondenser In Me.marrList
            If obj IsNot Nothing Then
                'Replace reference DeaeratorName
                If obj.DeaeratorName = OldName Then
                    obj.DeaeratorName = NewName
                End If
                'Replace reference FlashStreamName
                If obj.FlashStreamName = OldName Then
                    obj.FlashStreamName = NewName
                End If
            End If
        Next
    End Sub

    Public Overrides Function GetHashCode() As Integer
        ' The hash starts from the list object's own hash and then XORs in each non-Nothing
        ' condenser.
        Dim intHash As Integer = marrList.GetHashCode
        For Each obj As IFlashCondenser In marrList
            If obj IsNot Nothing Then
                intHash = intHash Xor obj.GetHashCode
            End If
        Next
        Return intHash
    End Function
#End Region

End Class
End Namespace
