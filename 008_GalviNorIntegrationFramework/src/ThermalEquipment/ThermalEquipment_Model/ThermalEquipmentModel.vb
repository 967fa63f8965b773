' Keeps a room of thermal equipment for either the current or the proposed case and reacts to
' edits made to it. UpdateEquipment is the main path. It works out which heat-recovery streams an
' updated item implies and stores the item in the room by name. It recalculates the room if the
' item changed and raises the base equipment-changed notification. Finally it asks for each
' implied stream to be updated and raises DeleteStream for each one that no longer applies. Rename
' and delete find equipment by name in the same room list.
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.SrcLinkLib
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room
Imports GalviNor.Integration.Framework.ThermalEquipment.Dryer
Imports GalviNor.Integration.Framework.ThermalEquipment.Deposit
Namespace ThermalEquipment.ThermalEquipment_Model
<Serializable(), CLSCompliant(False)> _
Public Class ThermalEquipmentModel
    Inherits AUtilityModel

#Region "Constructor"
    Public Sub New()
        mobjRoom = New ThermalEquipmentRoom("")
    End Sub
    Public Sub New(ByVal IsProposed As Boolean)
        mobjRoom = New ThermalEquipmentRoom("")
        mboolIsProposed = IsProposed
    End Sub
    Public Sub New(ByVal Copie As ThermalEquipmentModel)
        ' A fresh room is built from the source's room through the room's own constructor rather
        ' than reusing the source's reference.
        Me.New(Copie.mboolIsProposed)
        If Copie IsNot Nothing AndAlso Copie.mobjRoom IsNot Nothing Then
            mobjRoom = New ThermalEquipmentRoom(DirectCast(Copie.mobjRoom, ThermalEquipmentRoom))
        End If
    End Sub
#End Region
#Region "Delegate/Events"
    Public Delegate Sub ThermalEquipmentChangedEventHandler(ByVal StreamName As String, ByVal IsProposed As Boolean)
    Public Event ThermalEquipmentChanged As ThermalEquipmentChangedEventHandler
    Public Event DeleteStream As EventHandler(Of DeleteStreamEventArgs)
#End Region
    ''' <summary>
    ''' Set only by the constructors and later passed along with every stream update raised by
    ''' UpdateEquipment.
    ''' </summary>
    Protected mboolIsProposed As Boolean
#Region "Methods"
    Public Overrides Sub DeleteEquipment(ByVal EquipmentName As String)
        ' The room's equipment list is searched by name; an index of -1 means no match, and the
        ' call then does nothing.
        Dim Index As Integer = Me.mobjRoom.Equipments.IndexOf(EquipmentName)
        If Index > -1 Then
            Me.mobjRoom.Equipments.RemoveAt(Index)
        End If
    End Sub
    ''' <summary>
    ''' Find the stream name associated to the Equipment
    ''' </summary>
    ''' <param name="EquipmentName">Name of the equipment</param>
    Public Overrides Function FindStreamNameUsingEquipment(ByVal EquipmentName As String) As String
        Dim index As Integer = Me.mobjRoom.Equipments.IndexOf(EquipmentName)
        If index >= 0 Then
            Select Case Me.mobjRoom.Equipments(index).EquipmentType
                Case BaseFramework.BaseEquipmentType.DIRECTDRYER

                Case BaseFramework.BaseEquipmentType.DIRECTFURNANCE

                Case BaseFramework.BaseEquipmentType.INDIRECTDRYER

                Case BaseFramework.BaseEquipmentType.INDIRECTFURNACE
                Case BaseFramework.BaseEquipmentType.THERMAL_EQUIPMENT

            End Select
            Return ""
        Else
            Return ""
        End If
    End Function
    Public Overrides Sub GeneralInformationsUpdated()
    End Sub
    <CLSCompliant(False)> _
    Public Overrides Sub StreamUpdatedNEW(ByVal Name As String, ByVal Stream As HeatExchange.Stream.HeatRecoveryStream, ByVal IsProposed As Boolean)
        MyBase.StreamUpdatedNEW(Name, Stream, IsProposed)
    End Sub
    Public Overrides Function GetMaxTemperature(ByVal Name As String) As Units.Temperature
        Return New Units.Temperature(78D, Units.Temperature.Unit.Celsius)
    End Function
    ''' <summary>
    ''' Rename an equipment
    ''' </summary>
    Public Overrides Sub RenameEquipment(ByVal OldName As String, ByVal NewName As String)
        Dim Index As Integer = Me.mobjRoom.Equipments.IndexOf(OldName)
        If Index > -1 Then
            ' The item keeps its position in the room list; an unknown old name is ignored.
            Me.mobjRoom.Equipments(Index).Name = NewName
        End If
    End Sub
    <CLSCompliant(False)> _
    Public Overrides Sub StreamUpdated(ByVal Name As String, ByVal Stream As Stream.ProcessStream, ByVal IsProposed As Boolean)
    End Sub
    ''' <summary>
    '''  Update an Equipment
    ''' </summary>
    Public Overrides Sub UpdateEquipment(ByVal Value As BaseFramework.BaseEquipment)
        If Value Is Nothing Then
            Exit Sub
        End If


        ' Streams to refresh and streams to drop are collected first and only acted on after the
        ' room has been updated and the change announced.
        Dim lstUpdatedStreams As New Generic.List(Of String)
        Dim lstDeletedStreams As New Generic.List(Of String)


        Select Case Value.EquipmentType
            Case BaseFramework.BaseEquipmentType.DIRECTFURNANCE
                Dim CastedValue As Direct_Furnace.IDirectFurnace = DirectCast(Value, Direct_Furnace.IDirectFurnace)

                ' A direct furnace with at least one burner keeps its combustion-air preheating
                ' stream, and one with zero burners has it queued for deletion. Example: a furnace
                ' named F with no burners and no injected air queues two deletions (combustion air
                ' and other air) and one update (load preheating, which is added in every case).
                If CastedValue.Burners.Count > 0 Then
                    lstUpdatedStreams.Add(ThermalEquipmentController.GenerateCombustionAirPreheatingName(CastedValue.Name))
                Else
                    lstDeletedStreams.Add(ThermalEquipmentController.GenerateCombustionAirPreheatingName(CastedValue.Name))
                End If

                If (CastedValue.IsInjectingAir = True) Then
                    lstUpdatedStreams.Add(ThermalEquipmentController.GenerateOtherAirPreheatingName(CastedValue.Name))
                Else
                    lstDeletedStreams.Add(ThermalEquipmentController.GenerateOtherAirPreheatingName(CastedValue.Name))
                End If
                lstUpdatedStreams.Add(ThermalEquipmentController.GenerateLoadPreheatingName(CastedValue.Name))

            Case BaseFramework.BaseEquipmentType.FURNACEECONOMIZER
                Dim CastedValue As Economizer.IFurnaceEconomizer = DirectCast(Value, Economizer.IFurnaceEconomizer)
                ' An economizer triggers a stream update only when it names a stream; other
                ' equipment types add nothing to either list.
                If Not UtilModule.IsNullOrEmptyString(CastedValue.StreamName) Then
                    lstUpdatedStreams.Add(CastedValue.StreamName)
                End If
        End Select

        Dim intIndex As Integer = mobjRoom.Equipments.IndexOf(Value.Name)
        Dim bIsModify As Boolean = False
        If intIndex > -1 Then
            ' An existing entry counts as modified when its hash code differs from the new
            ' value's; the new value replaces it either way.
            bIsModify = Not mobjRoom.Equipments(intIndex).GetHashCode.Equals(Value.GetHashCode())
            mobjRoom.Equipments(intIndex) = Value
        Else
            ' A name not yet in the room is appended and always counts as a change.
            mobjRoom.Equipments.Add(Value)
            bIsModify = True
        End If

        ' Recalculation runs only on a change, while the notification below is raised for every
        ' non-null value.
        If bIsModify Then
            Room.CalculateRoom()
        End If

        MyBase.OnEquipmentChanged(New EquipmentChangedEventArgs(Value, BaseFramework.Model.EquipmentChanged.Updated))


        'Update all associated streams
        For Each Stream As String In lstUpdatedStreams
            RaiseUpdateStream(Stream, mboolIsProposed)
        Next


        'Delete all associated streams
        Dim args As DeleteStreamEventArgs = Nothing

        ' One DeleteStream event is raised per queued name, each with new args carrying that
        ' stream name and this model as sender.
        For Each StreamName As String In lstDeletedStreams
            args = New DeleteStreamEventArgs(StreamName)
            RaiseEvent DeleteStream(Me, args)
        Next
    End Sub
    ''' <summary>
    ''' Adds no validation of its own and hands back the caller's stack, which is Nothing when none
    ''' was passed.
    ''' </summary>
    Public Overrides Function ValidateAll(Optional ByVal ErrorStack As System.Collections.Generic.Stack(Of BaseFramework.ValidationItem) = Nothing) As System.Collections.Generic.Stack(Of BaseFramework.ValidationItem)
        Return ErrorStack
    End Function
#End Region
End Class
#Region "Event Arguments"
<CLSCompliant(True)> _
Public Class DeleteStreamEventArgs
    Inherits EventArgs
    ''' <summary>
    ''' Starts empty, is set by the constructor, and is exposed read-only through StreamName.
    ''' </summary>
    Protected mstrStreamName As String = ""
    ReadOnly Property StreamName() As String
        Get
            Return mstrStreamName
        End Get
    End Property
    Public Sub New(ByVal Name As String)
        mstrStreamName = Name
    End Sub
End Class
#End Region
End Namespace
