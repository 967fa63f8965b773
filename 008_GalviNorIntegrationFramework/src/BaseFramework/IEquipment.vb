Imports GalviNor.Integration.Framework.BaseFramework.Model

Namespace BaseFramework.Model

    ''' <summary>
    ''' An object that takes the properties of another object of its kind.
    ''' </summary>
    Public Interface ICopyableProperties
        Function CopyObjectProperties(ByVal otherObject As Object) As Boolean
    End Interface

End Namespace

Namespace BaseFramework

    ''' <summary>
    ''' An equipment of a room: its name, kind, identity and validity.
    ''' </summary>
    Public Interface IEquipment
        Inherits ICloneable, ICopyableProperties, IComparable(Of IEquipment)
        Property Name() As String
        Property EquipmentType() As BaseEquipmentType
        Property GUID() As Guid
        Property IsValid() As Boolean
    End Interface

    ''' <summary>
    ''' A room (base or proposed case) holding the equipment of a module.
    ''' </summary>
    Public Interface IEquipmentRoom
        Inherits IDisposable
        Function GetEquipmentNames(ByVal EquipmentType As BaseEquipmentType) As List(Of String)
        Function ValidateEquipment(ByVal EquipmentName As String, ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
        Function ValidateRoom(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
    End Interface

    ''' <summary>
    ''' A project: a base room and a proposed room.
    ''' </summary>
    Public Interface IProject
        Inherits IDisposable
        Property BaseRoom() As BaseEquipmentRoom
        Property ProposedRoom() As BaseEquipmentRoom
    End Interface

    ''' <summary>
    ''' The calculated results of an equipment, as a room's CalculateEquipment returns them.
    ''' </summary>
    Public Interface IEquipmentResults
    End Interface

    ''' <summary>
    ''' An equipment that checks its own data; each fault goes on the error stack, the name
    ''' suffix telling the case.
    ''' </summary>
    Public Interface IValidateEquipment
        Function ValidateEquipment(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
    End Interface

    ''' <summary>
    ''' The units an equipment form shows for each of its fields.
    ''' </summary>
    Public Interface IUnitManager
        Function GetUnitFor(ByVal EquipmentType As BaseEquipmentType, ByVal Field As Integer) As GalviNor.Units.AUnit
        Sub SetUnitFor(ByVal EquipmentType As BaseEquipmentType, ByVal Field As Integer, ByVal Value As GalviNor.Units.AUnit)
    End Interface

    ''' <summary>
    ''' A module that builds its own tool bar.
    ''' </summary>
    Public Interface IFormModule
        Function GenerateModuleToolBar(ByVal DisplayName As Boolean, ByVal DisplaySeparator As Boolean, Optional ByRef CurrentToolBar As CustomControl.Divelements.SandBar.ToolBar = Nothing) As CustomControl.Divelements.SandBar.ToolBar
    End Interface

    ''' <summary>
    ''' The list operations a synchronized equipment list passes to its root list.
    ''' </summary>
    Public Interface ISyncList(Of T)
        Sub Add(ByVal item As T)
        Sub Clear()
        Function Contains(ByVal item As T) As Boolean
        Function IndexOf(ByVal item As T) As Integer
        Sub Insert(ByVal index As Integer, ByVal item As T)
        Function Remove(ByVal item As T) As Boolean
        Sub RemoveAt(ByVal index As Integer)
    End Interface

End Namespace
