Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework.ToolBox.Equipments

Namespace BaseFramework.Model
''' <summary>
''' AEquipmentsModel is an Abstract class 
''' Structure common to all the model that are composed of multiple EquipmentList which require a tree view 
''' 
''' UtilityModel for exemple inherit from  AEquipmentsModel
''' Refrigeration & RefrigerationModele can inherit from it
''' </summary>
<XmlInclude(GetType(GalviNor.Integration.Framework.HeatExchange.PinchII.Model.PinchIIModel))>
<XmlInclude(GetType(GalviNor.Integration.Framework.HeatExchange.HeatRecovery.HeatRecoveryModel))>
Public MustInherit Class AEquipmentsModel
   Implements IEquipmentsModel
   Implements IDisposable

#Region "Events"
   ''' <summary>
   ''' Private event that is reachable only through IEquipmentsModel.EquipmentUpdated; subclasses
   ''' raise it through OnEquipmentChanged.
   ''' </summary>
   Private Event EquipmentChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs) Implements IEquipmentsModel.EquipmentUpdated

#End Region

#Region "Properties"

   Public MustOverride Property Equipments As BaseEquipmentList

#End Region

#Region "Constructeurs"

   Protected Sub New()

   End Sub

   Public Function Contains(ByVal Equipment As BaseEquipment) As Boolean
      ' The lookup goes by name only, so a different object with the same name counts as
      ' contained.
      Return Me.Contains(Equipment.Name)
   End Function

   Public Overrides Function Equals(ByVal obj As Object) As Boolean

      ' Also rejects Nothing. Two models are equal when their equipment lists are equal, whatever
      ' their concrete subclasses are.
      If Not TypeOf (obj) Is AEquipmentsModel Then Return False

      Dim item = CType(obj, AEquipmentsModel)
      If Not Object.Equals(Me.Equipments, item.Equipments) Then Return False

      Return True
   End Function

   Public MustOverride Sub DeleteEquipment(ByVal EquipmentName As String)
   Public MustOverride Sub RenameEquipment(ByVal OldName As String, ByVal NewName As String)
   Public MustOverride Sub UpdateEquipment(ByVal Equipment As BaseEquipment)
   Public MustOverride Function Contains(ByVal EquipmentName As String) As Boolean

   Public Function IndexOf(ByVal EquipmentName As String) As Integer
      ' Gives the same -1 as "not found" when there is no list.
      If Me.Equipments Is Nothing Then Return -1
      Return Me.Equipments.IndexOf(EquipmentName)
   End Function

   Public ReadOnly Property GetEquipment(ByVal Name As String) As BaseEquipment
      Get
         If Equipments Is Nothing Then Return Nothing
         ' Gives Nothing when there is no list, as well as when the name is not found.
         Return Equipments.Find(Name)

      End Get
   End Property


#End Region

#Region "Méthodes"


#Region "Abtract Method"

   ''' <summary>
   ''' Validate all the equipment  list
   ''' </summary>
   Public MustOverride Function ValidateAll(Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)

#End Region

#Region "Methods"
   ''' <summary>
   ''' Always raised with this model as the sender.
   ''' </summary>
   Protected Overridable Sub OnEquipmentChanged(ByVal e As EquipmentChangedEventArgs)
      RaiseEvent EquipmentChanged(Me, e)
   End Sub

#End Region

#End Region


#Region "IDisposable Support"
   Private disposedValue As Boolean 'To detect redundant calls

   Protected Overridable Sub Dispose(ByVal disposing As Boolean)
      If Not Me.disposedValue Then
         ' Dropping the backing delegate releases every subscriber. This runs once, and it runs
         ' whether or not disposing is True.
         EquipmentChangedEvent = Nothing
      End If

      Me.disposedValue = True
   End Sub

   ''' <summary>
   ''' This code added by Visual Basic to correctly implement the disposable pattern.
   ''' </summary>
   Public Sub Dispose() Implements IDisposable.Dispose
      ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
      Dispose(True)
      GC.SuppressFinalize(Me)
   End Sub
#End Region

End Class
End Namespace
