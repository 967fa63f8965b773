Imports System.ComponentModel

Namespace BaseFramework.Model

    ''' <summary>
    ''' What happened to the equipment of a model. None stands for a change of all equipment at
    ''' once (general information, units).
    ''' </summary>
    Public Enum EquipmentChanged
        None = 0
        Added
        Removed
        Renamed
        Updated
    End Enum

    ''' <summary>
    ''' A model holding a list of equipment; it tells each change of its equipment.
    ''' </summary>
    Public Interface IEquipmentsModel
        Event EquipmentUpdated(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
    End Interface

    ''' <summary>
    ''' A model of a utility module whose equipment heats the heat-recovery streams.
    ''' </summary>
    Public Interface IUtilityModel
        Event UpdateStream(ByVal StreamName As String, ByVal IsProposed As Boolean)
    End Interface

    ''' <summary>
    ''' An object telling its property changes; IsUpdating is set while it changes several at once.
    ''' </summary>
    Public Interface IPropertyChanged
        Inherits INotifyPropertyChanged
        Property IsUpdating() As Boolean
        Sub NotifyPropertyChanged(ByVal info As String)
    End Interface

End Namespace
