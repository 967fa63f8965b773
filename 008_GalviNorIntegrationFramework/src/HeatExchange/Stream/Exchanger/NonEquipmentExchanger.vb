' Base for cold-side-only stages with no hot side: every read of HotSide builds a new blank stream
' with Null temperatures and flow, and the constructors pass straight through to AHRExchanger.
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Namespace HeatExchange.Stream.Exchanger

    Public MustInherit Class NonEquipmentExchanger
        Inherits AHRExchanger
#Region "Override Properties"
        Public Overrides ReadOnly Property HotSide As ExchangerStream
            Get
                Return New ExchangerStream(Me.Name, Units.Temperature.Null, Units.Temperature.Null, Units.MassFlow.Null)
            End Get
        End Property

#End Region

#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Name As String, ByVal TemperatureOut As Units.Temperature, ByVal Flow As Units.MassFlow, ByVal StreamTin As Units.Temperature, ByVal StreamTout As Units.Temperature, ByVal Substance As ASubstance)
            MyBase.New(Name, TemperatureOut, Flow, StreamTin, StreamTout, Substance)

        End Sub

        ''' <summary>
        ''' Accepts any AHRExchanger and copies only what the base copy constructor copies.
        ''' </summary>
        Public Sub New(ByVal Division As AHRExchanger)
            MyBase.New(Division)
        End Sub

#End Region

    End Class
End Namespace
