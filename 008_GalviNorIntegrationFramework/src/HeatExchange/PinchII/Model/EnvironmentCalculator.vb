Imports GalviNor.Util
Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Represent class for the Calculator model for the environment Connector.
    ''' </summary>
    Public Class EnvironmentCalculator
        Inherits UnitUnknownCalculator
#Region "Constructors"

        Protected Sub New()
            MyBase.New(Nothing, Nothing)
            Unknowns = New StreamUnknown()
            ' Only the duty is solved here; Tin and Tout are never reported as unknown.
            Me.Unknowns.SetOn(StreamUnknown.AllUnknowns.Duty)
            _EffluentStream = Nothing 'The attachment of the environment or exchanger to an effluent is stream dependant 
            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="network">The network that contains the network item.</param>
        ''' <param name="environmentConnectorId">ER heat exchanger unit guid</param>
        ''' <remarks></remarks>
        Public Sub New(network As ANetwork, environmentConnectorId As Guid)
            MyBase.New(network, environmentConnectorId)
            Unknowns = New StreamUnknown()
            Unknowns.SetOn(StreamUnknown.AllUnknowns.Duty)
            InitializeProperties()
        End Sub
        ''' <summary>
        ''' Copy constructor.
        ''' </summary>
        ''' <param name="copy"></param>
        ''' <remarks></remarks>
        Protected Sub New(ByVal copy As EnvironmentCalculator)
            MyBase.New(copy)
            Unknowns = CType(copy.Unknowns.Clone(), Unknowns)
            AddEventHandlers()
        End Sub

#End Region
#Region "Attributes"

        Private _IsCalculating As Boolean = False
        Private _EffluentStream As Stream
        Private _EffluentStreamGroup As EffluentStreamGroup

#End Region
        ''' <summary>
        ''' AbsoluteSplitRatio is a percentage turned into a fraction: 40 gives 0.4. With no stream
        ''' or an invalid ratio the factor is 1, so the whole loss is counted.
        ''' </summary>
        Private ReadOnly Property SplitRatio As Decimal
            Get
                Dim result As Decimal = 1
                If _EffluentStream Is Nothing Then
                    Return result
                End If
                If UtilModule.IsValidNumber(_EffluentStream.AbsoluteSplitRatio) Then
                    Return _EffluentStream.AbsoluteSplitRatio / 100
                End If
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Add Handlers.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub AddEventHandlers()
            ' Nothing is subscribed here, so the duty is only recalculated when CalculateUnknowns
            ' is called from outside.
            RemoveEventHandlers()
        End Sub

        ''' <summary>
        ''' Calculates the unknowns.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub CalculateUnknowns()
            If _IsCalculating Then
                Exit Sub
            End If
            ' Without an effluent stream the unit's duty is left unchanged.
            If _EffluentStream Is Nothing Then
                Exit Sub
            End If

            Try
                _IsCalculating = True
                ' If the stream group lookup found nothing, this call throws and the catch below
                ' leaves Unit.Duty unchanged.
                If _EffluentStreamGroup.ContainsSegments() Then
                    Unit.Duty = CalculateDutyWithSegment()
                Else
                    Unit.Duty = CalculateDuty()
                End If
                _IsCalculating = False
            Catch ex As Exception
                _IsCalculating = False
            End Try
        End Sub

        ''' <summary>
        ''' Clone this calculator
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Clone() As Object
            Return New EnvironmentCalculator(Me)
        End Function

        ''' <summary>
        ''' Returns null .
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetColdStream() As Model.Stream
            ' The environment side has no cold stream; the effluent is treated as the hot stream.
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the heat exchanger effluent stream.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetHotStream() As Model.Stream
            Return Me._EffluentStream
        End Function

        ''' <summary>
        ''' Initialises the properties.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeProperties()
            If Me.Network Is Nothing Then
                Exit Sub
            End If
            IsInitializingProperties = True
            'Get the heat exchanger unit
            Network.NetworkItems.TryGetValue(Me.UnitId, Me.Unit)
            'Get the effluent stream
            _EffluentStream = Network.FindStreamByStreamLabelConnector(Me.UnitId)
            'Get the stream group that contains the effluent stream.
            If _EffluentStream IsNot Nothing Then
                ' The group is looked up only when an effluent stream was found; otherwise it
                ' keeps its earlier value.
                Network.NetworkItems.TryGetValue(_EffluentStream.StreamGroupId, _EffluentStreamGroup)
            End If
            AddEventHandlers()
            IsInitializingProperties = False
        End Sub

        ''' <summary>
        ''' Returns True if the givent stream group Tin is unkown, False otherwise.
        ''' </summary>
        ''' <param name="streamGroupId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTinUnknown(streamGroupId As Object) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Returns True if the givent stream group Tout is unkown, False otherwise.
        ''' </summary>
        ''' <param name="streamGroupId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsToutUnknown(ByVal streamGroupId As Object) As Boolean
            Return False
        End Function

        Default Public Overrides ReadOnly Property Item(ByVal columnName As String) As String
            Get
                Return String.Empty
            End Get
        End Property
        ''' <summary>
        ''' Remove event Handlers.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub RemoveEventHandlers()
        End Sub
        ''' <summary>
        ''' Not implemented
        ''' </summary>
        ''' <param name="newTin"></param>
        Public Overrides Sub SetStreamTin(stream As Model.Stream, newTin As GalviNor.Units.Temperature)
        End Sub

        ''' <summary>
        ''' Not implemented
        ''' </summary>
        ''' <param name="newTout"></param>
        Public Overrides Sub SetStreamTout(stream As Model.Stream, newTout As GalviNor.Units.Temperature)
        End Sub
        ''' <summary>
        ''' Return the duty corresponded for the environment connector 
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CalculateDuty() As Units.HeatLoad
            If _EffluentStream Is Nothing Then
                Return Units.HeatLoad.Null
            End If
            ' HeatLoad.Null is returned if any input is invalid, not a zero load.
            If Not Units.UnitUtil.AreValidNumbers(_EffluentStream.InitialTemperature,
                                                 _EffluentStream.FinalTemperature,
                                                 _EffluentStream.MCp) Then
                Return Units.HeatLoad.Null
            End If
            Dim tin As Decimal = _EffluentStream.InitialTemperature.Value(Units.Temperature.Unit.Celsius)
            Dim tout As Decimal = _EffluentStream.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
            Dim mcp As Decimal = _EffluentStream.MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            ' Abs makes the loss independent of direction. For example, 2 kW/°C from 80 to 30 °C
            ' gives 100 kW; at a 40% split this becomes 40 kW.
            Dim qloss As Decimal = mcp * Math.Abs(tin - tout)
            Return New Units.HeatLoad(Me.SplitRatio * qloss, Units.HeatLoad.Unit.KiloWatt)
        End Function

        Private Function CalculateDutyWithSegment() As Units.HeatLoad
            ' MCp is not checked here; each segment's MCp is checked in the loop.
            If Not Units.UnitUtil.AreValidNumbers(_EffluentStream.InitialTemperature,
                                                  _EffluentStream.FinalTemperature) Then
                Return Units.HeatLoad.Null
            End If
            'Get Streams.
            Dim streams = _EffluentStreamGroup.FindSegmentsByTemperatures(_EffluentStream.InitialTemperature,
                                                           _EffluentStream.FinalTemperature)

            Dim tinEnv As Decimal = _EffluentStream.InitialTemperature.Value(Units.Temperature.Unit.Celsius)
            Dim toutEnv As Decimal = _EffluentStream.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
            Dim qlossTotal As Decimal

            qlossTotal = 0

            ' streams(0) is treated as the inlet-end segment and the last one as the outlet-end
            ' segment. With a single segment only the i = 0 case runs.
            For i = 0 To streams.Count - 1

                Dim mcp As Decimal = streams(i).MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                Dim tin As Decimal = streams(i).InitialTemperature.Value(Units.Temperature.Unit.Celsius)
                Dim tout As Decimal = streams(i).FinalTemperature.Value(Units.Temperature.Unit.Celsius)

                ' One invalid segment voids the whole duty.
                If Not UtilModule.AreValidNumbers(mcp, tin, tout) Then
                    Return Units.HeatLoad.Null
                End If
                'Add qloss.
                If tin > tinEnv Then
                    tin = tinEnv
                End If
                If tout < toutEnv Then
                    tout = toutEnv
                End If
                ' Example: effluent from 100 to 40 °C with segments 120-80 (mcp 2), 80-50 (mcp 3)
                ' and 50-20 (mcp 1) gives 40 + 90 + 10 = 140 kW.
                If i = 0 Then
                    qlossTotal = qlossTotal + mcp * Math.Abs(tinEnv - tout)
                ElseIf i = streams.Count - 1 Then
                    qlossTotal = qlossTotal + mcp * Math.Abs(tin - toutEnv)
                Else
                    qlossTotal = qlossTotal + mcp * Math.Abs(tin - tout)
                End If
            Next

            ' The split factor is applied once, to the total.
            Return New Units.HeatLoad(Me.SplitRatio * qlossTotal, Units.HeatLoad.Unit.KiloWatt)
        End Function

    End Class
End Namespace
