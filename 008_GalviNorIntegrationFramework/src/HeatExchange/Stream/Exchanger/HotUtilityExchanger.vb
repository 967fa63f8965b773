' Models the hot utility stage, a non-equipment exchanger whose name comes from a localized
' resource string. It recovers no heat and reports its consumption as flow × Cp × (final −
' initial) on the cold side. It is always available for preheating, and it returns its outlet
' temperature without checking it against a maximum.
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports Resources = GalviNor.Integration.LanguageResources.ResourcesUtil

Namespace HeatExchange.Stream.Exchanger
    Public Class HotUtilityExchanger
        Inherits NonEquipmentExchanger

#Region "Constants"
        ''' <summary>
        ''' Resource key used for both the exchanger's name and GetHotUtilityName, so the two always
        ''' agree in the current language.
        ''' </summary>
        Private Const STR_HOT_UTILITY As Integer = 1101
#End Region

#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal TemperatureOut As Units.Temperature, ByVal Flow As Units.MassFlow, ByVal StreamTin As Units.Temperature, ByVal StreamTout As Units.Temperature, Optional Substance As ASubstance = Nothing)
            MyBase.New(Resources.GetString(STR_HOT_UTILITY), TemperatureOut, Flow, StreamTin, StreamTout, Substance)
        End Sub

        Public Sub New(ByVal Division As HotUtilityExchanger)
            MyBase.New(CType(Division, AHRExchanger))
        End Sub
#End Region

#Region "ICloneable Methods"
        Public Overrides Function Clone() As Object
            Dim temp As New HotUtilityExchanger(Me)
            Return temp
        End Function
#End Region

#Region "Methods"
        ''' <summary>
        ''' Shared so callers can recognise the hot utility by name without holding an instance.
        ''' </summary>
        Public Shared Function GetHotUtilityName() As String
            Return Resources.GetString(STR_HOT_UTILITY)
        End Function

        Public Overrides Function GetValidatedTemperatureOut() As Units.Temperature
            ' Returned as is, with no clamping against a maximum, unlike EquipmentExchanger.
            Return Me.ColdSide.FinalTemperature
        End Function

        Public Overrides Function HeatRecovered() As Units.HeatLoad
            ' The utility supplies heat rather than recovering it, so its recovered load is a
            ' fixed zero kW.
            Return New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
        End Function

        ''' <summary>
        ''' This equation assumes there is no simultaneous heat recovery
        ''' </summary>
        ''' <returns>Qhot = mcp( T1out - T1in )</returns>
        ''' <remarks>T1out is not recovered heat from another equipment inside the same network</remarks>
        Public Function HotUtilityConsumption() As Units.HeatLoad
            ' A missing cold side, or any invalid flow, Cp or temperature, gives a null load
            ' rather than a wrong number.
            If Me.ColdSide Is Nothing Then
                Return Units.HeatLoad.Null
            ElseIf Not Units.UnitUtil.AreValidNumbers(Me.ColdSide.FlowRate, Me.ColdSide.Substance.Cp, Me.ColdSide.FinalTemperature, Me.ColdSide.InitialTemperature) Then
                Return Units.HeatLoad.Null
            End If

            Return New Units.HeatLoad(Me.ColdSide.FlowRate, Me.ColdSide.Substance.Cp, Me.ColdSide.FinalTemperature, Me.ColdSide.InitialTemperature)
        End Function

        Public Function test1() As Units.HeatLoad
            Return New Units.HeatLoad(Me.ColdSide.FlowRate, Me.ColdSide.Substance.Cp, Me.ColdSide.FinalTemperature, MyBase.HotSide.FinalTemperature)
        End Function
        ''' <summary>
        ''' Uses the cold side's flow and Cp with the temperatures the caller supplies, so a load
        ''' can be worked out for any temperature span.
        ''' </summary>
        Public Function ColdSideHeatLoad(finalTemp As Units.Temperature, initialTemp As Units.Temperature) As Units.HeatLoad
            Return New Units.HeatLoad(Me.ColdSide.FlowRate, Me.ColdSide.Substance.Cp, finalTemp, initialTemp)
        End Function
        Public Overrides Function IsAvailableForPreheating() As Boolean
            Return True
        End Function
#End Region

    End Class
End Namespace
