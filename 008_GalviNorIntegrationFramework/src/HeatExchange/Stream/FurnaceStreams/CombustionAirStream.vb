' Represents a furnace's combustion-air stream inside the furnace loop, named as the furnace name
' plus a localized suffix. GenerateCombustionAirName builds that name and FurnaceName strips the
' suffix back off. Every constructor marks the equipment type, sets _XsiType, and, except the
' copy, fixes the stream type as process gas. The StreamType setter ignores its value, so the type
' set in the constructors stays.
Imports GalviNor.Integration.Framework.BaseFramework
Imports Resource = GalviNor.Integration.LanguageResources.ResourcesUtil

Namespace HeatExchange.Stream.FurnaceStreams
  Public Class CombustionAirStream
    Inherits FurnaceLoopElement

#Region "Constants"
    Public Const STR_COMBUSTION_AIR_SUFFIX As Integer = 10204 'Combustion Air
#End Region

#Region "Properties"
    ''' <summary>
    ''' "F1" plus the suffix gives back "F1". Replace removes every occurrence of the suffix, and a
    ''' name without the suffix gives an empty string.
    ''' </summary>
    Public Overrides ReadOnly Property FurnaceName As String
      Get
        If Util.IsNullOrEmptyString(Me.Name) Then
          Return ""
        End If
        If Not Me.Name.Contains(Resource.GetString(STR_COMBUSTION_AIR_SUFFIX)) Then
          Return ""
        Else
          Return Me.Name.Replace(Resource.GetString(STR_COMBUSTION_AIR_SUFFIX), "")
        End If
      End Get
    End Property

    Public Overrides Property StreamType() As Stream.StreamType.enumStreamType
      Get
        Return MyBase.StreamType
      End Get
      Set(ByVal value As Stream.StreamType.enumStreamType)
        'leave variable as read only
      End Set
    End Property
#End Region

#Region "Constructor"
    Public Sub New()
      MyBase.New()
      MyBase.EquipmentType = BaseEquipmentType.COMBUSTION_AIR_STREAM
      MyBase.StreamType = Stream.StreamType.enumStreamType.ProcessGas
      MyBase.CanBeDisplayed = False
      MyBase._XsiType = "CombustionAirStream"
    End Sub

    Public Sub New(ByVal Name As String)
      MyBase.New(Name)
      MyBase.EquipmentType = BaseEquipmentType.COMBUSTION_AIR_STREAM
      MyBase.StreamType = Stream.StreamType.enumStreamType.ProcessGas
      MyBase.CanBeDisplayed = False
      MyBase._XsiType = "CombustionAirStream"
    End Sub

    Public Sub New(ByVal Stream As CombustionAirStream)
      ' The copy sets only _XsiType itself; the equipment type, stream type and display flag come
      ' from the copied element.
      MyBase.New(CType(Stream, FurnaceLoopElement))
      MyBase._XsiType = "CombustionAirStream"
    End Sub

    Public Sub New(ByVal Stream As HeatRecoveryStream)
      ' Turns a general heat-recovery stream into combustion air, but leaves CanBeDisplayed as the
      ' source had it.
      MyBase.New(Stream)
      MyBase.EquipmentType = BaseEquipmentType.COMBUSTION_AIR_STREAM
      MyBase.StreamType = HeatExchange.Stream.StreamType.enumStreamType.ProcessGas
      MyBase._XsiType = "CombustionAirStream"
    End Sub
#End Region

#Region "Methods"
    Public Overrides Function Clone() As Object
      Return New CombustionAirStream(Me)
    End Function

    Public Shared Function GenerateCombustionAirName(ByVal FurnaceName As String) As String
      Return FurnaceName + Resource.GetString(STR_COMBUSTION_AIR_SUFFIX)
    End Function
#End Region

  End Class
End Namespace
