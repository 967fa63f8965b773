' Defines an exchanger for heat recovered outside the modelled equipment, naming itself from one
' localized resource. Its constructors hand everything but the name to the base class, and the
' overrides report the cold-side final temperature and unconditional preheating availability.
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports Resources = GalviNor.Integration.LanguageResources.ResourcesUtil

Namespace HeatExchange.Stream.Exchanger
    ''' <summary>
    ''' Exchanger for heat recovered outside the modelled equipment, named from a localized
    ''' resource.
    ''' </summary>
    Public Class OtherHeatRecoveryExchanger
        Inherits NonEquipmentExchanger

#Region "Constants"
        ''' <summary>
        ''' Resource key shared by both naming constructors and GetOtherHeatRecoveryName, so every
        ''' path yields the same localized name.
        ''' </summary>
        Private Const STR_OTHER_HEAT_RECOVERY As Integer = 937
#End Region

#Region "Constructors"
        Public Sub New()
            MyBase.New()
            ' Unlike HotUtilityExchanger, the parameterless constructor names the exchanger, so a
            ' default-built instance is never nameless.
            Name = Resources.GetString(STR_OTHER_HEAT_RECOVERY)
        End Sub

        Public Sub New(ByVal TemperatureOut As Units.Temperature, ByVal Flow As Units.MassFlow, ByVal StreamTin As Units.Temperature, ByVal StreamTout As Units.Temperature, Optional Substance As ASubstance = Nothing)
            ' The name is looked up at each construction, so it follows the resource language
            ' active at that moment.
            MyBase.New(Resources.GetString(STR_OTHER_HEAT_RECOVERY), TemperatureOut, Flow, StreamTin, StreamTout, Substance)
        End Sub

        Public Sub New(ByVal Division As OtherHeatRecoveryExchanger)
            ' The cast picks the base constructor overload that takes an AHRExchanger.
            MyBase.New(CType(Division, AHRExchanger))
        End Sub
#End Region

#Region "ICloneable Methods"
        Public Overrides Function Clone() As Object
            ' Cloning goes through the copy constructor, so the clone keeps this derived type.
            Dim temp As New OtherHeatRecoveryExchanger(Me)
            Return temp
        End Function
#End Region

#Region "Methods"
        Public Shared Function GetOtherHeatRecoveryName() As String
            Return Resources.GetString(STR_OTHER_HEAT_RECOVERY)
        End Function

        ''' <summary>
        ''' Final temperature is returned unclamped.
        ''' </summary>
        Public Overrides Function GetValidatedTemperatureOut() As Units.Temperature
            ' The value comes from the cold side's final temperature.
            Return Me.ColdSide.FinalTemperature
        End Function

        Public Overrides Function IsAvailableForPreheating() As Boolean
            ' Availability for preheating does not depend on temperatures, flow or substance.
            Return True
        End Function
#End Region

    End Class
End Namespace
