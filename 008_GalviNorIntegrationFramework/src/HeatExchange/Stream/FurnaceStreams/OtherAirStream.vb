' Represents the air stream in a furnace loop. Its stream type is ProcessGas and its substance is
' air from the substance inventory. Constructors set these through MyBase, because the overriding
' StreamType and Substance setters ignore what they are given. FurnaceName recovers the furnace
' name by removing the localized other-air suffix, which reverses GenerateOtherAirName.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util

Namespace HeatExchange.Stream.FurnaceStreams
    Public Class OtherAirStream : Inherits FurnaceLoopElement

        ''' <summary>
        ''' Resource key for the localized suffix that marks a name as an other-air stream.
        ''' </summary>
        Public Const STR_OTHER_AIR_SUFFIX As Integer = 10203

        ''' <summary>
        ''' Returns an empty string when Name is empty or lacks the suffix. Otherwise Replace
        ''' removes every occurrence of the suffix, so "Furnace1" plus the suffix gives "Furnace1".
        ''' </summary>
        Public Overrides ReadOnly Property FurnaceName() As String
            Get
                If IsNullOrEmptyString(Name) Then
                    Return ""
                ElseIf Not Name.Contains(ResourcesUtil.GetString(STR_OTHER_AIR_SUFFIX, LanguageSelection.Current)) Then
                    Return ""
                Else
                    Return Name.Replace(ResourcesUtil.GetString(STR_OTHER_AIR_SUFFIX, LanguageSelection.Current), "")
                End If
            End Get
        End Property

        Public Overrides Property StreamType() As HeatExchange.Stream.StreamType.enumStreamType
            Get
                Return MyBase.StreamType
            End Get
            Set(ByVal value As HeatExchange.Stream.StreamType.enumStreamType)
            End Set
        End Property

        Public Overrides Property Substance() As ASubstance
            Get
                Return MyBase.Substance
            End Get
            Set(ByVal value As ASubstance)
            End Set
        End Property

        Public Sub New()
            MyBase.New()
            ' The default and name constructors also set the equipment type and hide the stream
            ' from display.
            EquipmentType = BaseEquipmentType.OTHER_AIR_STREAM
            MyBase.StreamType = HeatExchange.Stream.StreamType.enumStreamType.ProcessGas
            MyBase.Substance = SubstancesInventory.GetInventory().GetGasSubstance(GasSubstance.enumGasSubstance.Air)
            CanBeDisplayed = False
            _XsiType = "OtherAirStream"
        End Sub

        Public Sub New(ByVal Name As String)
            MyBase.New(Name)
            EquipmentType = BaseEquipmentType.OTHER_AIR_STREAM
            MyBase.StreamType = HeatExchange.Stream.StreamType.enumStreamType.ProcessGas
            MyBase.Substance = SubstancesInventory.GetInventory().GetGasSubstance(GasSubstance.enumGasSubstance.Air)
            CanBeDisplayed = False
            _XsiType = "OtherAirStream"
        End Sub

        ''' <summary>
        ''' Only _XsiType is set here; every other value comes from the base copy constructor.
        ''' </summary>
        Public Sub New(ByVal Stream As OtherAirStream)
            MyBase.New(CType(Stream, FurnaceLoopElement))
            _XsiType = "OtherAirStream"
        End Sub

        ''' <summary>
        ''' Converts any heat recovery stream by forcing ProcessGas and air. EquipmentType and
        ''' CanBeDisplayed are not set here.
        ''' </summary>
        Public Sub New(ByVal Stream As HeatRecoveryStream)
            MyBase.New(Stream)
            MyBase.StreamType = HeatExchange.Stream.StreamType.enumStreamType.ProcessGas
            MyBase.Substance = SubstancesInventory.GetInventory().GetGasSubstance(GasSubstance.enumGasSubstance.Air)
            _XsiType = "OtherAirStream"
        End Sub

        Public Overrides Function Clone() As Object
            Return New OtherAirStream(Me)
        End Function

        ''' <summary>
        ''' Builds the name that FurnaceName turns back into FurnaceName, provided the furnace name
        ''' does not itself contain the suffix.
        ''' </summary>
        Public Shared Function GenerateOtherAirName(ByVal FurnaceName As String) As String
            Return FurnaceName & ResourcesUtil.GetString(STR_OTHER_AIR_SUFFIX, LanguageSelection.Current)
        End Function

    End Class
End Namespace
