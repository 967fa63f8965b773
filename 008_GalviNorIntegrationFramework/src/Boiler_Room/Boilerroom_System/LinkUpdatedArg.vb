' An event argument that carries a list of names, an equipment name and a proposed flag. The
' constructor fills all three, and the read/write properties let a handler inspect or replace each
' one afterwards.
Namespace Boiler_Room.Boilerroom_System
    <CLSCompliant(True)>
    Public Class LinkUpdatedArg
        Inherits System.EventArgs

        ''' <summary>
        ''' Stays Nothing until the constructor or NamesList assigns a list.
        ''' </summary>
        Protected marrNamesList As List(Of String) = Nothing
        Protected mstrEquipmentName As String = ""
        Protected mboolIsProposed As Boolean

        Property NamesList() As List(Of String)
            Get
                Return marrNamesList
            End Get
            Set(ByVal value As List(Of String))
                marrNamesList = value
            End Set
        End Property
        Property EquipmentName() As String
            Get
                Return mstrEquipmentName
            End Get
            Set(ByVal value As String)
                mstrEquipmentName = value
            End Set
        End Property
        Property IsProposed() As Boolean
            Get
                Return mboolIsProposed
            End Get
            Set(ByVal value As Boolean)
                mboolIsProposed = value
            End Set
        End Property

        ''' <summary>
        ''' The caller's list object itself is stored, not a copy, so later changes to that list by
        ''' either side are visible to both.
        ''' </summary>
        Public Sub New(ByVal NameList As List(Of String), ByVal EquipmentName As String, ByVal IsProposed As Boolean)
            marrNamesList = NameList
            mstrEquipmentName = EquipmentName
            mboolIsProposed = IsProposed
        End Sub
    End Class
End Namespace
