' Represents a furnace's charge stream inside the furnace loop, named as the furnace name plus a
' localized suffix. GenerateFurnaceLoadName builds that name and FurnaceName strips the suffix
' back off. Its constructors set the equipment type and _XsiType, and hide the element from
' display, except the copy constructors, which leave the display flag as it came.
Imports GalviNor.Integration.Framework.BaseFramework
Imports Resource = GalviNor.Integration.LanguageResources.ResourcesUtil

Namespace HeatExchange.Stream.FurnaceStreams
  Public Class FurnaceLoadStream
    Inherits FurnaceLoopElement

#Region "Constants"
    Public Const STR_CHARGE_SUFFIX As Integer = 10202 'Charge
#End Region

#Region "Properties"
    ''' <summary>
    ''' Every occurrence of the suffix is removed; a name without the suffix gives an empty string,
    ''' not the full name.
    ''' </summary>
    Public Overrides ReadOnly Property FurnaceName As String
      Get
        If Util.IsNullOrEmptyString(Me.Name) Then
          Return ""
        End If
        If Not Me.Name.Contains(Resource.GetString(STR_CHARGE_SUFFIX)) Then
          Return ""
        Else
          Return Me.Name.Replace(Resource.GetString(STR_CHARGE_SUFFIX), "")
        End If
      End Get
    End Property
#End Region

#Region "Constructor"
    Public Sub New()
      MyBase.New()
      MyBase.EquipmentType = BaseEquipmentType.FURNACE_LOAD_STREAM
      MyBase.CanBeDisplayed = False
      MyBase._XsiType = "FurnaceLoadStream"
    End Sub

    Public Sub New(ByVal Name As String)
      MyBase.New(Name)
      MyBase.EquipmentType = BaseEquipmentType.FURNACE_LOAD_STREAM
      MyBase.CanBeDisplayed = False
      MyBase._XsiType = "FurnaceLoadStream"
    End Sub

    Public Sub New(ByVal Stream As FurnaceLoadStream)
      MyBase.New(CType(Stream, FurnaceLoopElement))
      MyBase._XsiType = "FurnaceLoadStream"
    End Sub

    Public Sub New(ByVal Stream As HeatRecoveryStream)
      ' Converting from a general heat-recovery stream leaves its equipment type and display flag
      ' unchanged.
      MyBase.New(Stream)
      MyBase._XsiType = "FurnaceLoadStream"
    End Sub
#End Region

#Region "Methods"
    Public Overrides Function Clone() As Object
      Return New FurnaceLoadStream(Me)
    End Function

    Public Shared Function GenerateFurnaceLoadName(ByVal FurnaceName As String) As String
      Return FurnaceName + Resource.GetString(STR_CHARGE_SUFFIX)
    End Function
#End Region

  End Class
End Namespace
