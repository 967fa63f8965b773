' Links one exchanger stage to a piece of heating equipment and derives the stage's temperatures
' from that equipment through the controller tunnel. HotSide is rebuilt from the equipment's own
' inlet, outlet and flow on every read. UpdateExchanger re-fetches the equipment by this
' exchanger's Name, keeps the equipment's stream name and the cold-side flow, then sets the
' maximum temperature by NTU or by the controller's limit. The JustBeenCreated flag, set by the
' constructors, and JustBeenSwapped, set by the Exchangers list, decide whether the final
' temperature is seeded on the next UpdateExchanger call. GetValidatedTemperatureOut then keeps
' the final temperature at or below the maximum.
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Integration.Framework.BaseFramework

Namespace HeatExchange.Stream.Exchanger
    ''' <summary>
    ''' This class represents an exchanger that contains both a cold stream and a hot stream with equipment
    ''' </summary>
    Partial Public Class EquipmentExchanger
        Inherits AHRExchanger

#Region "Constants"
        Protected Const STR_MUST_BE_LOWER_THAN_MAX_TEMP_OF_THIS_STAGE As Integer = 9411
#End Region

#Region "Attributes"
        Protected mboolFlowLocked As Boolean
        Protected mboolUseNTUMethod As Boolean
        ''' <summary>
        ''' Set by both building constructors and cleared by UpdateExchanger on its first pass
        ''' through the non-NTU branch, so the final temperature is seeded from the maximum only
        ''' once.
        ''' </summary>
        Protected mboolJustBeenCreated As Boolean
        Protected mobjEquipment As BaseEquipment
#End Region

#Region "Properties"
        ''' <summary>
        ''' A new stream is built on every read, and the equipment's temperatures are cloned into
        ''' it. Changing the returned stream therefore never changes the equipment; its flow is
        ''' wrapped as kg/s from the equipment's Flowrate.
        ''' </summary>
        Public Overrides ReadOnly Property HotSide As ExchangerStream
            Get
                ' When there is no equipment, or it is not a heat-recovery exchanger, a stream
                ' named after this exchanger with null temperatures and flow is returned instead
                ' of Nothing.
                If Equipment Is Nothing Then
                    Return New ExchangerStream(Name, Units.Temperature.Null(), Units.Temperature.Null(), Units.MassFlow.Null())
                Else
                    If Not TypeOf Equipment Is IHeatRecoveryExchanger Then
                        Return New ExchangerStream(Name, Units.Temperature.Null(), Units.Temperature.Null(), Units.MassFlow.Null())
                    Else
                        Dim stream As New ExchangerStream()
                        stream.InitialTemperature = DirectCast(CType(Equipment, IHeatRecoveryExchanger).Tin.Clone(), Units.Temperature)
                        stream.FinalTemperature = DirectCast(CType(Equipment, IHeatRecoveryExchanger).Tout.Clone(), Units.Temperature)
                        stream.FlowRate = New Units.MassFlow(CType(Equipment, IHeatRecoveryExchanger).Flowrate, Units.MassFlow.Unit.KiloPerSecond)
                        Return stream
                    End If
                End If
            End Get
        End Property

        Public Property Equipment As BaseEquipment
            Get
                Return mobjEquipment
            End Get
            Set(value As BaseEquipment)
                mobjEquipment = value
            End Set
        End Property

        Public Property JustBeenCreated As Boolean
            Get
                Return mboolJustBeenCreated
            End Get
            Set(value As Boolean)
                mboolJustBeenCreated = value
            End Set
        End Property

        Public Property UseNTUMethod As Boolean
            Get
                Return mboolUseNTUMethod
            End Get
            Set(value As Boolean)
                mboolUseNTUMethod = value
                ' Only the setter raises the change notification; the constructors write the field
                ' directly and stay silent.
                Me.NotifyPropertyChanged("UseNTUMethod")
            End Set
        End Property
#End Region

#Region "Constructors"
        Public Sub New()
            MyBase.New()
            ' An empty name makes UpdateExchanger exit at once, so a default-built exchanger does
            ' nothing until its Name is set.
            Me.Name = ""
            mboolUseNTUMethod = False
            mboolJustBeenCreated = True
        End Sub

        Public Sub New(ByRef equipment As BaseEquipment, ByVal temperatureOut As Units.Temperature, ByVal maxTemperature As Units.Temperature, ByVal flow As Units.MassFlow, ByVal streamTin As Units.Temperature, ByVal streamTout As Units.Temperature, Optional substance As ASubstance = Nothing)
            MyBase.New("", temperatureOut, flow, streamTin, streamTout, substance)
            Me.mobjEquipment = equipment
            ' Without equipment the name stays empty, which also keeps UpdateExchanger from
            ' running.
            If mobjEquipment IsNot Nothing Then
                Me.Name = equipment.Name
            End If
            ' The cold side gets its own copy of the maximum, so later edits to the caller's
            ' temperature object do not reach it.
            Me.ColdSide.MaxTemperature = DirectCast(maxTemperature.Clone(), Units.Temperature)
            Me.ColdSide.Name = Me.Name
            Me.mboolJustBeenCreated = True
        End Sub

        ''' <summary>
        ''' Copy used by Clone: the flags are copied and the heating equipment is the same object.
        ''' </summary>
        Public Sub New(ByVal exchanger As EquipmentExchanger)
            MyBase.New(CType(exchanger, AHRExchanger))
            If exchanger Is Nothing Then
                Return
            End If
            mobjEquipment = exchanger.Equipment
            mboolFlowLocked = exchanger.mboolFlowLocked
            mboolUseNTUMethod = exchanger.UseNTUMethod
            mboolJustBeenCreated = exchanger.JustBeenCreated
        End Sub
#End Region

#Region "ICloneable"
        Public Overrides Function Clone() As Object
            Return New EquipmentExchanger(Me)
        End Function
#End Region

#Region "Methods"
        ''' <summary>
        ''' Compares the NTU method flag and the base exchanger data between the objects.
        ''' </summary>
        ''' <param name="other">Object to compare to</param>
        ''' <returns>True if the objects use the same NTU method flag and the base comparison succeeds, False otherwise</returns>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            ' Only the NTU flag is compared here and everything else is left to the base;
            ' Equipment, the flow lock and JustBeenCreated play no part in equality.
            If Not TypeOf other Is EquipmentExchanger Then
                Return False
            End If

            Dim exchanger As EquipmentExchanger = CType(other, EquipmentExchanger)
            If Not Me.mboolUseNTUMethod.Equals(exchanger.UseNTUMethod) Then
                Return False
            End If

            Return MyBase.Equals(other)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer
            ' The hash starts at zero, so the first XOR yields the base hash unchanged; it covers
            ' the same fields that Equals compares.
            hash = hash Xor MyBase.GetHashCode()
            hash = hash Xor Me.mboolUseNTUMethod.GetHashCode()
            Return hash
        End Function

        ''' <summary>
        ''' Keeps the final temperature at or below the maximum: with max 150 and final 170 it
        ''' returns 150, and with final 120 it returns 120. An invalid final gives 150, and an
        ''' invalid max gives 0 °C.
        ''' </summary>
        Public Overrides Function GetValidatedTemperatureOut() As Units.Temperature
            If Not Units.UnitUtil.IsValidNumber(ColdSide.MaxTemperature) Then
                Return New Units.Temperature(Decimal.Zero, Units.Temperature.Unit.Celsius)
            ElseIf Not Units.UnitUtil.IsValidNumber(ColdSide.FinalTemperature) Then
                Return ColdSide.MaxTemperature
            ElseIf ColdSide.FinalTemperature > ColdSide.MaxTemperature Then
                Return ColdSide.MaxTemperature
            Else
                Return ColdSide.FinalTemperature
            End If
        End Function

        ''' <summary>
        ''' Available when there is no equipment, or when NTU equipment has no stream name yet;
        ''' other equipment, or NTU equipment already tied to a stream, is not available.
        ''' </summary>
        Public Overrides Function IsAvailableForPreheating() As Boolean
            If Equipment Is Nothing Then
                Return True
            ElseIf Not TypeOf Equipment Is INTUEquipment Then
                Return False
            ElseIf Util.IsNullOrEmptyString(CType(Equipment, INTUEquipment).StreamName) Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Updates the exchanger with the new equipment and validates the coldSide's flow and temperatures
        ''' </summary>
        ''' <param name="isProposed">Whether this modification is applied to the proposed or current network</param>
        ''' <param name="previousExchangerFlow">Previous value of the flow of the coldSide of the exchanger
        '''                                     The coldSide's flow will change if the equipment is changed
        '''                                     and this parameter is used to bring it back to its previous
        '''                                     value.</param>
        ''' <param name="controllerAccessor">Tunnel to access the network controller.</param>
        ''' <remarks>Will update the exchanger only if the name of the exchanger is set,
        ''' the controllerAccessor is set and the equipment itself is also set.</remarks>
        Public Overridable Sub UpdateExchanger(ByVal isProposed As Boolean, ByVal previousExchangerFlow As Units.MassFlow, ByRef controllerAccessor As IHRModelToControllerTunnel)

            ' All three guards are needed because every controller lookup below is keyed by this
            ' exchanger's Name.
            If Util.IsNullOrEmptyString(Me.Name) Then
                Exit Sub
            End If

            If controllerAccessor Is Nothing Then
                Exit Sub
            End If

            If Me.mobjEquipment Is Nothing Then
                Exit Sub
            End If

            ' The stream name is read from the old equipment before it is replaced, so it can be
            ' written back onto whatever object the controller returns.
            Dim equipmentStreamName As String = CType(mobjEquipment, IHeatRecoveryEquipment).StreamName
            Equipment = controllerAccessor.GetHeatingEquipment(Name, isProposed)
            If mobjEquipment Is Nothing Then
                Exit Sub
            End If
            CType(mobjEquipment, IHeatRecoveryEquipment).StreamName = equipmentStreamName

            ' The flow is never left below a valid previous value: cold 2 with previous 3 becomes
            ' 3, while cold 4 with previous 3 stays 4. An invalid cold flow takes the previous
            ' value even when that is invalid too.
            If ((ColdSide.FlowRate < previousExchangerFlow) And Units.UnitUtil.IsValidNumber(previousExchangerFlow)) OrElse Not Units.UnitUtil.IsValidNumber(ColdSide.FlowRate) Then
                ColdSide.FlowRate = CType(previousExchangerFlow.Clone(), Units.MassFlow)
            End If

            ' NTU is used only for the proposed network and only when the equipment's own NTU flag
            ' is set, not this class's UseNTUMethod. The calculator must be updated before
            ' CalculateNTU is read, and here the final temperature follows the maximum on every
            ' call.
            If isProposed AndAlso DirectCast(Me.mobjEquipment, INTUEquipment).UseNTUMethod Then
                controllerAccessor.UpdateNTUCalculator(Me.Name)
                ColdSide.MaxTemperature = controllerAccessor.CalculateNTU(Me.Name)
                ColdSide.FinalTemperature = DirectCast(ColdSide.MaxTemperature.Clone, Units.Temperature)
            Else
                ' The captured stream name is passed here, so the limit is worked out for the
                ' stream the equipment was tied to before the re-fetch.
                ColdSide.MaxTemperature = controllerAccessor.CalculateMaxTemperature(equipmentStreamName, Me.Name, isProposed)

                ' The final temperature is seeded only after creation or a swap, so later user
                ' edits survive. With max 200 and MaxFinalTemperature 180, a stage with a next
                ' exchanger gets 180, while the last stage gets 200.
                If (JustBeenCreated Or JustBeenSwapped) Then
                    If ColdSide.MaxTemperature > ColdSide.MaxFinalTemperature And Not [Next] Is Nothing Then
                        ColdSide.FinalTemperature = DirectCast(ColdSide.MaxFinalTemperature.Clone, Units.Temperature)
                    Else
                        ColdSide.FinalTemperature = DirectCast(ColdSide.MaxTemperature.Clone(), Units.Temperature)
                    End If
                    mboolJustBeenCreated = False
                    JustBeenSwapped = False
                End If
            End If
            ' After the calculations the equipment is fetched once more and the stream name is
            ' reapplied; if that lookup returns Nothing, the earlier object is kept.
            Dim refreshedEquipment As BaseEquipment = controllerAccessor.GetHeatingEquipment(Name, isProposed)
            If refreshedEquipment IsNot Nothing Then
                Me.Equipment = refreshedEquipment
                CType(mobjEquipment, IHeatRecoveryEquipment).StreamName = equipmentStreamName
            End If
        End Sub

        Public Overrides Function ValidateEquipment(ByVal streamName As String, Optional ByVal errorStack As Stack(Of Framework.BaseFramework.ValidationItem) = Nothing) As Stack(Of Framework.BaseFramework.ValidationItem)
            ' Adds no checks of its own and passes the stream name and error stack straight to the
            ' base.
            Return MyBase.ValidateEquipment(streamName, errorStack)
        End Function
#End Region

    End Class
End Namespace
