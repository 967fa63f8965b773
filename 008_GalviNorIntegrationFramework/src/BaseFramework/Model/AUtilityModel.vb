' An abstract base for utility models whose equipment sits in a single AEquipmentRoom. Equipments
' reads and writes through mobjRoom, and Contains checks the room's list. StreamUpdatedNEW keeps
' the stream name of each heat-recovery equipment in step when a stream is deleted, edited or
' renamed, then raises the base EquipmentChanged event. Subclasses raise UpdateStream through
' RaiseUpdateStream. Dispose clears the handlers of both events.
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.ToolBox.Equipments
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Model
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.Refrigeration

Namespace BaseFramework.Model
''' <summary>
''' AUtilityModel is class suited for smplst autility that are compose of one simple room 
''' the equipement list is encapsulated insomthing AEquipmentRoom (A equipmentsROom)
''' UtilityModel is the exemple of an application of this class.
''' 
''' Refrigeration cannot inherit from it for example 
''' </summary>
<Serializable()>
<XmlInclude(GetType(GalviNor.Integration.Framework.Compression.CompressionModel))>
<XmlInclude(GetType(GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Model.ThermalEquipmentModel))>
<XmlInclude(GetType(GalviNor.Integration.Framework.Refrigeration.RefrigerationModel))>
Public MustInherit Class AUtilityModel
    Inherits AEquipmentsModel
    Implements IUtilityModel

#Region "Property"

    ''' <summary>
    ''' Left out of XML output because the same list is reached through Room, which is serialized.
    ''' </summary>
    <XmlIgnore()>
    Public Overrides Property Equipments() As BaseEquipmentList
        Get
            If mobjRoom Is Nothing Then Return Nothing
            Return mobjRoom.Equipments
        End Get
        Set(ByVal value As BaseEquipmentList)
            ' Without a room, a list assigned here is dropped silently.
            If mobjRoom Is Nothing Then Return
            mobjRoom.Equipments = value
        End Set
    End Property

    Public Property Room As AEquipmentRoom
        Get
            Return mobjRoom
        End Get
        Set(ByVal value As AEquipmentRoom)
            mobjRoom = value
        End Set
    End Property

#End Region

#Region "events"

    Public Event UpdateStream(ByVal StreamName As String, ByVal IsProposed As Boolean) Implements IUtilityModel.UpdateStream

#End Region


#Region "Attributes"
  ''' <summary>
  ''' Owns the list that Equipments exposes, so replacing Room also replaces what Equipments
  ''' returns.
  ''' </summary>
  Protected mobjRoom As AEquipmentRoom

  ''' <summary>
  ''' While a subclass holds this True, StreamUpdatedNEW returns at once and raises no event.
  ''' </summary>
  Protected mboolIsRenamingEquipment As Boolean = False

#End Region


#Region "constructors"

    Protected Sub New()
        MyBase.New()
    End Sub


#End Region

#Region "Abstract Method"

    Public MustOverride Sub StreamUpdated(ByVal Name As String, ByVal Stream As HeatExchange.Stream.ProcessStream, ByVal IsProposed As Boolean)

    Public MustOverride Sub GeneralInformationsUpdated()

    Public MustOverride Function FindStreamNameUsingEquipment(ByVal EquipmentName As String) As String

    Public MustOverride Function GetMaxTemperature(ByVal Name As String) As Temperature

#End Region

#Region "Method "

   ''' <summary>
   ''' With no room there is nothing to search, so the answer is False.
   ''' </summary>
   Public Overrides Function Contains(ByVal Name As String) As Boolean
      If mobjRoom Is Nothing Then Return False
      Return mobjRoom.Equipments.Contains(Name)
   End Function

    ''' <summary>
    ''' VB lets only the declaring class raise an event, so subclasses go through here.
    ''' </summary>
    Protected Sub RaiseUpdateStream(ByVal StreamName As String, ByVal IsProposed As Boolean)
        RaiseEvent UpdateStream(StreamName, IsProposed)
    End Sub

  
    ''' <summary>
    ''' Name is the stream's name before the update and Stream is its new state. Nothing means the
    ''' stream was removed. The same name means it was edited in place. A different name means it
    ''' was renamed or replaced. The three branches below handle these cases in that order.
    ''' </summary>
    Public Overridable Sub StreamUpdatedNEW(ByVal Name As String, ByVal Stream As HeatExchange.Stream.HeatRecoveryStream, ByVal IsProposed As Boolean)
        If mboolIsRenamingEquipment Then
            'We want only to change the name of the stream dont bother to do the loop
            Return
        End If

        'Refresh all the equipment 
        If Stream Is Nothing Then
            'Stream is been deleted
            For Each item As BaseEquipment In mobjRoom.Equipments
                If TypeOf (item) Is HeatExchange.HeatRecovery.IHeatRecoveryEquipment Then
                    If CType(item, HeatExchange.HeatRecovery.IHeatRecoveryEquipment).StreamName = Name Then
                        ' Any equipment still pointing at the removed stream is reset to the
                        ' current language's NONE_CAPTION resource string.
                        CType(item, HeatExchange.HeatRecovery.IHeatRecoveryEquipment).StreamName = LanguageResources.ResourcesUtil.GetString(NONE_CAPTION, LanguageResources.LanguageSelection.Current)
                    End If
                End If
            Next
        ElseIf Name = Stream.Name Then
            ' Every link to this stream is cleared first, then rebuilt from the stream's
            ' exchangers. For example, with E1 and E2 both pointing at S1 and S1 now holding an
            ' exchanger only for E1, E2 ends at the none caption and E1 back at S1.
            For Each item As BaseEquipment In mobjRoom.Equipments
                If TypeOf (item) Is HeatExchange.HeatRecovery.IHeatRecoveryEquipment Then
                    If CType(item, HeatExchange.HeatRecovery.IHeatRecoveryEquipment).StreamName = Stream.Name Then
                        CType(item, HeatExchange.HeatRecovery.IHeatRecoveryEquipment).StreamName = LanguageResources.ResourcesUtil.GetString(NONE_CAPTION, LanguageResources.LanguageSelection.Current)
                    End If
                End If
            Next

            For Each item As HeatExchange.Stream.Exchanger.AHRExchanger In Stream.Exchangers
                If TypeOf (item) Is HeatExchange.Stream.Exchanger.EquipmentExchanger Then
                    Dim t = CType(item, HeatExchange.Stream.Exchanger.EquipmentExchanger)
                    For Each Equip As BaseEquipment In mobjRoom.Equipments
                        If TypeOf (Equip) Is HeatExchange.HeatRecovery.IHeatRecoveryEquipment Then
                            ' Only exchangers that carry an equipment take part, and the match is
                            ' made by the exchanger's name against the equipment's name.
                            If Not t.Equipment Is Nothing Then
                                If Equip.Name.Equals(t.Name) Then
                                    CType(Equip, HeatExchange.HeatRecovery.IHeatRecoveryEquipment).StreamName = Stream.Name
                                End If
                            
                            End If
                        End If
                    Next
                End If
            Next

        Else
            'Stream have been replaced 
            For Each item As BaseEquipment In mobjRoom.Equipments
                ' Equipment using the old name is moved to the new stream's name and everything
                ' else is left as it is.
                If TypeOf (item) Is HeatExchange.HeatRecovery.IHeatRecoveryEquipment Then
                    If CType(item, HeatExchange.HeatRecovery.IHeatRecoveryEquipment).StreamName = Name Then
                        CType(item, HeatExchange.HeatRecovery.IHeatRecoveryEquipment).StreamName = Stream.Name
                    End If
                End If
            Next

         End If

        ' Reached in all three cases, so listeners hear of the change after every non-rename
        ' update.
        MyBase.OnEquipmentChanged(New EquipmentChangedEventArgs(GalviNor.Integration.Framework.BaseFramework.Model.EquipmentChanged.Updated))

   End Sub

#End Region


#Region "IDisposable Support"
    Private disposedValue As Boolean

    ''' <summary>
    ''' Calls the base Dispose once, then drops every UpdateStream subscriber. This flag is separate
    ''' from the base class's own.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            MyBase.Dispose(disposing)

            UpdateStreamEvent = Nothing
        End If

        Me.disposedValue = True
    End Sub

#End Region

End Class
End Namespace
