Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Integration.Framework.Boiler_Room

Namespace HeatExchange.Stream.Exchanger
    ''' <summary>
    ''' Exchanger whose heat comes from boiler-room equipment. When the target stream is a feedwater
    ''' loop element, the base update is skipped.
    ''' </summary>
    Public Class BoilerEquipmentExchanger
        Inherits EquipmentExchanger


#Region " Constructors "
        ''' <summary>
        ''' Creates an empty exchanger
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

            ' Nothing is performed in this subroutine
        End Sub


        ''' <summary>
        ''' Creates an exchanger using mostly the Equipment
        ''' </summary>
        ''' <param name="TemperatureOut"></param>
        ''' <param name="MaxTemperature"></param>
        ''' <param name="Flow"></param>
        ''' <remarks></remarks>
        Public Sub New(ByRef Equipment As BaseEquipment, ByVal TemperatureOut As Temperature, ByVal MaxTemperature As Temperature, ByVal Flow As MassFlow, ByVal StreamTin As Temperature, ByVal StreamTout As Temperature, Optional ByVal Substance As ASubstance = Nothing)
            MyBase.New(Equipment, TemperatureOut, MaxTemperature, Flow, StreamTin, StreamTout, Substance)

            ' Nothing is performed in this subroutine
        End Sub

        ''' <summary>
        ''' Overload of the New sub, they are used to make a deep copy of an object
        ''' </summary>
        ''' <param name="Exchanger"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Exchanger As BoilerEquipmentExchanger)
            MyBase.New(Exchanger)

        End Sub

#End Region

        Public Overrides Function Clone() As Object
            Return New BoilerEquipmentExchanger(Me)
        End Function

        ''' <summary>
        ''' If the heating equipment is found, also updates the equipment stream
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub UpdateExchanger(ByVal IsProposed As Boolean, ByVal PreviousExchangerFlow As Units.MassFlow, ByRef ControllerAccessor As GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel.IHRModelToControllerTunnel)
            If mobjEquipment Is Nothing Then
                Return
            End If

            ' The stream name is read before the equipment is replaced, so the refreshed equipment
            ' keeps the same stream link. The current equipment must implement
            ' IHeatRecoveryEquipment, or the cast throws.
            Dim currentStreamName As String = DirectCast(mobjEquipment, IHeatRecoveryEquipment).StreamName
            ' The equipment is fetched again by this exchanger's name. When the lookup finds
            ' nothing, the field is left Nothing.
            If ControllerAccessor Is Nothing Then
                MyBase.UpdateExchanger(IsProposed, PreviousExchangerFlow, ControllerAccessor)
                Return
            End If
            mobjEquipment = ControllerAccessor.GetHeatingEquipment(Name, IsProposed)

            If mobjEquipment Is Nothing Then
                Return
            End If

            DirectCast(mobjEquipment, IHeatRecoveryEquipment).StreamName = currentStreamName

            If TypeOf mobjEquipment Is IHeatRecoveryEquipment Then
                Dim currentStream As BaseEquipment = ControllerAccessor.GetHeatRecoveryStream(currentStreamName, IsProposed)

                ' Feedwater loop elements are not updated through the base exchanger logic.
                If TypeOf currentStream Is FeedwaterLoopElement Then
                    '' DO NOTHING BECAUSE THEY ARE ALREADY BEING SENT TO A FEEDWATER LOOP ELEMENT
                Else
                    MyBase.UpdateExchanger(IsProposed, PreviousExchangerFlow, ControllerAccessor)
                End If
            End If
        End Sub

    End Class
End Namespace
