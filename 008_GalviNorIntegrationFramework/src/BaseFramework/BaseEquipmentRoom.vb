Imports System.Xml.Serialization

Namespace BaseFramework
    ''' <summary>A room includes <see cref="BaseEquipment">equipments</see>
    ''' embedded within it.
    ''' </summary>
    ''' <remarks>
    ''' - Room can include and regroups historically equipments
    ''' </remarks>
    ''' <seealso cref="IEquipmentRoom">Interface for the class BaseRoom</seealso>
    <Serializable()> _
    <XmlInclude(GetType(GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.Boilerroom)), _
    CLSCompliant(True)> _
    Public MustInherit Class BaseEquipmentRoom : Inherits BaseEquipment : Implements IEquipmentRoom

#Region "Attributes"

        ''' <summary>
        ''' Set after the first Dispose call so that later calls skip the managed clean-up block.
        ''' </summary>
        Private mboolDisposed As Boolean = False

#End Region

#Region "Constructors"

        ''' <summary>Instantiate a room</summary>
        ''' <param name="Name">
        ''' The name of the room.
        ''' </param>
        ''' <remarks>
        ''' - Avoid instantiating directly rooms, instead rather use the mainController 
        ''' as a proxy of the model. The created room will then be referenced within the 
        ''' Room collection class. When 
        ''' the main
        ''' controller will be serialized the room will also be saved
        ''' </remarks>
        Public Sub New(ByVal Name As String)

            ' The room's name is handed to the BaseEquipment constructor, so a room is itself a
            ' piece of equipment.
            MyBase.New(Name)

        End Sub

        ''' <summary>
        ''' Avoid using this method, require for deserialization
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' XmlSerializer needs a public parameterless constructor to rebuild a room from its
            ' saved form.
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Builds a room from an existing equipment by passing it to the BaseEquipment constructor.
        ''' </summary>
        Public Sub New(ByVal Equipment As BaseEquipment)
            MyBase.New(Equipment)
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Validate if some warning or error are preset in the room.
        ''' </summary>
        ''' <param name="ErrorStack"></param>
        ''' <returns></returns>
        ''' <param name="NameSuffix"></param>
        ''' <remarks></remarks>
        Public MustOverride Function ValidateRoom(ByVal NameSuffix As String, Optional ByVal ErrorStack As System.Collections.Generic.Stack(Of ValidationItem) = Nothing) As System.Collections.Generic.Stack(Of ValidationItem) Implements IEquipmentRoom.ValidateRoom


        ''' <summary>
        ''' Validate if some warning or error are preset in the room.
        ''' </summary>
        ''' <param name="EquipmentName">
        ''' The name of the equipment to validate
        ''' </param>
        ''' <param name="ErrorStack"></param>
        ''' <returns></returns>
        ''' <param name="NameSuffix"></param>
        ''' <remarks></remarks>
        Public MustOverride Function ValidateEquipment(ByVal EquipmentName As String, ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IEquipmentRoom.ValidateEquipment

        ''' <summary>
        ''' Get a list containing the name of the equipments included in the room
        ''' </summary>
        ''' <param name="EquipmentType">
        ''' The type of equipment to return
        ''' </param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride Function GetEquipmentNames(ByVal EquipmentType As BaseEquipmentType) As System.Collections.Generic.List(Of String) Implements IEquipmentRoom.GetEquipmentNames

#End Region

#Region "IDisposable Support"

        ''' <summary>
        ''' Follows the dispose pattern: clean up through Dispose(True), then skip finalization
        ''' because nothing is left for the finalizer.
        ''' </summary>
        Public Overrides Sub Dispose()
            Me.Dispose(True)

            GC.SuppressFinalize(Me)

        End Sub

        ''' <summary>
        ''' This is private, so derived rooms cannot extend it. They must clean up in their own
        ''' Dispose override.
        ''' </summary>
        Private Overloads Sub Dispose(ByVal Disposing As Boolean)
            If Not Me.mboolDisposed Then
                If Disposing Then
                    ' dispose managed state (managed objects).
                    ' NOTE: The large fields should be set to null.

                End If
            End If

            ' The flag is set even on a repeated call. This is harmless because it only ever goes
            ' from False to True.
            Me.mboolDisposed = True
        End Sub

#End Region

    End Class

End Namespace
