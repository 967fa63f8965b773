' Holds a project's two equipment rooms, the current one and the proposed one, in fields that
' subclasses can reach. Each constructor fills both fields, taking the rooms either from another
' project or directly. Dispose releases both rooms once. BaseProposedEventArgs carries one flag
' that tells handlers whether an event concerns the proposed side.
Namespace BaseFramework
    ''' <summary>
    ''' Représente le minimum requis pour l'implémentation d'un projet.
    ''' </summary>
    <CLSCompliant(True)> Public MustInherit Class BaseProject
        Implements IProject

        Protected mobjProposedRoom As IEquipmentRoom
        Protected mobjEquipmentRoom As IEquipmentRoom

        ''' <summary>
        ''' Excluded from XML serialization. The getter casts the stored IEquipmentRoom, so a room
        ''' that isn't a BaseEquipmentRoom throws InvalidCastException here.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Property BaseRoom() As BaseEquipmentRoom Implements IProject.BaseRoom
            Get
                Return CType(mobjEquipmentRoom, BaseEquipmentRoom)
            End Get
            Set(ByVal Value As BaseEquipmentRoom)
                mobjEquipmentRoom = Value
            End Set
        End Property

        <Xml.Serialization.XmlIgnore()> _
        Public Property ProposedRoom() As BaseEquipmentRoom Implements IProject.ProposedRoom
            Get
                Return CType(mobjProposedRoom, BaseEquipmentRoom)
            End Get
            Set(ByVal Value As BaseEquipmentRoom)
                mobjProposedRoom = Value
            End Set
        End Property

        ''' <summary>
        ''' Keeps the rooms that Project's properties return. When Project is a BaseProject, these
        ''' are its own room objects, so both projects then dispose the same rooms.
        ''' </summary>
        Public Sub New(ByVal Project As IProject)
            mobjEquipmentRoom = Project.BaseRoom
            mobjProposedRoom = Project.ProposedRoom
            mboolDisposed = False
        End Sub

        Public Sub New(ByVal EquipmentRoom As IEquipmentRoom, ByVal ProposedRoom As IEquipmentRoom)
            mobjEquipmentRoom = EquipmentRoom
            mobjProposedRoom = ProposedRoom
            mboolDisposed = False
        End Sub


        Private mboolDisposed As Boolean
        Public Overridable Sub Dispose() Implements IProject.Dispose
            ' The flag makes a second Dispose call do nothing.
            If Not mboolDisposed Then
                mobjEquipmentRoom.Dispose()
                mobjProposedRoom.Dispose()
            End If

            mboolDisposed = True
        End Sub
    End Class

    <CLSCompliant(True)> Public Class BaseProposedEventArgs
        Inherits EventArgs

        Protected mboolIsProposed As Boolean = False
        Public ReadOnly Property IsProposed As Boolean
            Get
                Return mboolIsProposed
            End Get
        End Property

        Public Sub New(IsProposed As Boolean)
            MyBase.New()
            mboolIsProposed = IsProposed
        End Sub

    End Class
End Namespace
