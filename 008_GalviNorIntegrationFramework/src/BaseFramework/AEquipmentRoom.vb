Imports System.Xml.Serialization

Imports GalviNor.Integration.Framework.BaseFramework.Controller

Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.LanguageResources.ResourcesUtil

Imports GalviNor.Util.UtilModule

Imports GalviNor.Units

Namespace BaseFramework
    ''' <summary>
    ''' This class act as a wrapper of the equipments regroup in a same room
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    <XmlInclude(GetType(Refrigeration.RefrigerationRoom)), _
    XmlInclude(GetType(Compression.CompressionRoom)), _
    XmlInclude(GetType(ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom))> _
     Public MustInherit Class AEquipmentRoom : Inherits BaseEquipmentRoom

        ''' <summary>
        ''' Set a pre-defined equipment to all or only the latest name
        ''' </summary>
        ''' <param name="EquipmentName">
        ''' We delete the name of the equipments from the cache so
        ''' they can be used with the new equipment</param>
        ''' <remarks></remarks>
        Public MustOverride Sub CleanUpCache(ByVal EquipmentName As String)

        ''' <summary>
        ''' Wrapper of all the equipments in the room
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride Property Equipments As BaseEquipmentList

        ''' <summary>
        ''' If the Equipment's internal variable must be calculated, calculate it.
        ''' </summary>
        ''' <param name="Name"></param>
        ''' <param name="Type"></param>
        ''' <remarks></remarks>
        Public MustOverride Function CalculateEquipment(ByVal Name As String, ByVal Type As BaseEquipmentType) As IEquipmentResults

        ''' <summary>Fill the results variables in the equipments</summary>
        ''' <remarks></remarks>
        Public MustOverride Sub CalculateRoom()

        ''' <summary>
        ''' The name goes unchanged to BaseEquipmentRoom and then to BaseEquipment.
        ''' </summary>
        Public Sub New(ByVal Name As String)
            MyBase.New(Name)
        End Sub

        ''' <summary>
        ''' Builds a room from another room through the BaseEquipment constructor.
        ''' </summary>
        Public Sub New(ByVal Room As AEquipmentRoom)
            MyBase.New(Room)

        End Sub

        ''' <summary>Validate the internam variable equipment</summary>
        ''' <param name="ErrorStack"></param>
        ''' <param name="NameSuffix">If the equipment is only alias a suffix is added to the generic message</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ValidateRoom(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            ' Callers may leave out the stack. A new one is created, so the result is never
            ' Nothing.
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

            ' Each equipment is validated in list order onto the same stack. Items pushed last
            ' come out first.
            For Each Item As BaseEquipment In Me.Equipments
                ' The stack is reassigned from the return value because an override of
                ' ValidateEquipment may return a different stack.
                ErrorStack = Me.ValidateEquipment(Item.Name, NameSuffix, ErrorStack)
            Next

            Return ErrorStack
        End Function

    End Class
End Namespace
