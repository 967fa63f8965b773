' Fills in whichever of a pinch stream's duty or heat capacity flow rate (MCp) is missing, driven
' by the StreamUnknown flags held in Unknowns. Assigning Stream runs CalculateUnknowns at once, so
' Unknowns must already exist when the stream is set, as the public constructor ensures. Duty
' comes either from MCp times the temperature span or, for a stream group with segments, from the
' sum of segment duties after each segment's own calculator has run. A per-instance flag makes
' nested calls return immediately.
Imports System.Xml.Serialization
Imports GalviNor.Units
Imports GalviNor.Util

Namespace HeatExchange.PinchII.Model

    Public Class StreamPropertyCalculator
        Inherits UnknownsCalculator

        ''' <summary>
        ''' Not serialized because the property is XmlIgnore; copies and disposed instances hold
        ''' Nothing here, and CalculateUnknowns then does nothing until a stream is assigned.
        ''' </summary>
        Private _Stream As PinchStream

        <XmlIgnore()>
        Public Property Stream As PinchStream
            Get
                Return _Stream
            End Get
            Set(value As PinchStream)
                _Stream = value
                CalculateUnknowns()
            End Set
        End Property
        ''' <summary>
        ''' Set for the whole of CalculateUnknowns so that a nested call on the same instance
        ''' returns at once; it is cleared on both the normal and the exception path.
        ''' </summary>
        Private _IsCalculating As Boolean = False


        Protected Sub New()
            Unknowns = New StreamUnknown()
            AddEventHandlers()
        End Sub

        Public Sub New(stream As PinchStream)
            Unknowns = New StreamUnknown()
            Me.Stream = stream
            InitializeProperties()
        End Sub

        ''' <summary>
        ''' Starts from the parameterless constructor, then replaces its fresh StreamUnknown with a
        ''' clone of the source's flags; the stream is not carried over, so the copy computes
        ''' nothing until Stream is set.
        ''' </summary>
        Protected Sub New(copy As StreamPropertyCalculator)
            Me.New()
            Me.Unknowns = copy.Unknowns.Clone()
            AddEventHandlers()
        End Sub

        Protected Overrides Sub AddEventHandlers()
            RemoveEventHandlers()
        End Sub


        Public Overrides Sub CalculateUnknowns()

            If Stream Is Nothing Then
                Return
            End If
            '  Return when is calculating for avoid recursive calculation 
            '  in pinch calculation engine
            If _IsCalculating Then
                Return
            End If

            ' Any exception from the calculation is caught and discarded after clearing the guard,
            ' so values assigned before the failure stay on the stream.
            Try
                _IsCalculating = True
                ' Flags are tested in a fixed order and only the first one found on acts:
                ' DutyAndCp and DutyAndT leave the stream untouched, DeltaTAndDutyAndNotCp derives
                ' MCp, Duty derives the duty.
                If Unknowns.IsOn(StreamUnknown.UnknownFlag.DutyAndCp) Then
                    'Fully defined
                Else
                    If Unknowns.IsOn(StreamUnknown.UnknownFlag.DutyAndT) Then
                        'T undeterminate but deterministic
                    Else
                        If Unknowns.IsOn(StreamUnknown.UnknownFlag.DeltaTAndDutyAndNotCp) Then
                            Dim duty As Decimal = Stream.Duty.Value(HeatLoad.Unit.KiloWatt)
                            Dim tinitial As Decimal = Stream.InitialTemperature.Value(Temperature.Unit.Celsius)
                            Dim tfinal As Decimal = Stream.FinalTemperature.Value(Temperature.Unit.Celsius)

                            ' Invalid duty or temperatures give HeatCapacityFlowRate.Null instead
                            ' of a number.
                            If Not UtilModule.AreValidNumbers(duty, tinitial, tfinal) Then
                                Stream.MCp = HeatCapacityFlowRate.Null

                            Else

                                ' Near-equal temperatures would make the divisor zero or tiny, so
                                ' MCp is set to Null instead.
                                If UtilModule.AreAlmostEqual(tInitial, tFinal, 7) Then
                                    Stream.MCp = HeatCapacityFlowRate.Null
                                Else
                                    ' MCp = duty / |Tinitial - Tfinal|; for example 100 kW from
                                    ' 150 °C to 50 °C gives 1 kW/°C, and the absolute value gives
                                    ' the same result for heating and cooling streams.
                                    Stream.MCp = New HeatCapacityFlowRate(duty / (Math.Abs(tInitial - tFinal)), HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                                End If

                            End If
                        Else
                            If Unknowns.IsOn(StreamUnknown.UnknownFlag.Duty) Then 'Heat Flow is unknown
                                Stream.Duty = CalculateDuty()
                            End If
                        End If
                    End If
                End If

                _IsCalculating = False

            Catch ex As Exception
                _IsCalculating = False
            End Try
        End Sub

        Private Function CalculateDuty() As HeatLoad
            If IsStreamContainSegments(Stream) Then
                Return CalculateDutyWithSegments(Stream)
            Else
                Return CalculateDutyWithoutSegments(Stream)
            End If
        End Function


        ''' <summary>
        ''' Starts at 0 kW and recalculates each segment before adding its duty, so the sum uses
        ''' current values; one segment without a calculator turns the whole result into
        ''' HeatLoad.Null rather than a partial sum.
        ''' </summary>
        Private Shared Function CalculateDutyWithSegments(streamGroup As StreamGroup) As HeatLoad
            Dim duty As HeatLoad = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            For Each stream As Stream In streamGroup.Segments
                If stream.UnknownCalculator Is Nothing Then
                    Return HeatLoad.Null
                End If
                stream.UnknownCalculator.CalculateUnknowns()
                duty = duty.Add(stream.Duty)
            Next
            Return duty
        End Function

        Private Shared Function CalculateDutyWithoutSegments(stream As PinchStream) As HeatLoad

            Dim cp As Decimal = stream.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            Dim tInitial As Decimal = stream.InitialTemperature.Value(Temperature.Unit.Celsius)
            Dim tFinal As Decimal = stream.FinalTemperature.Value(Temperature.Unit.Celsius)

            If Not UtilModule.AreValidNumbers(cp, tInitial, tFinal) Then
                Return HeatLoad.Null
            Else

                If UtilModule.AreAlmostEqual(tInitial, tFinal, 7) Then
                    Return HeatLoad.Null
                Else
                    ' Duty = MCp × |Tinitial - Tfinal|; for example 2 kW/°C from 30 °C to 80 °C
                    ' gives 100 kW.
                    Return New HeatLoad(cp * (Math.Abs(tInitial - tFinal)), HeatLoad.Unit.KiloWatt)
                End If
            End If
        End Function


        ''' <summary>
        ''' Only a StreamGroup reporting ContainsSegments takes the segment path; any other
        ''' PinchStream uses the MCp formula.
        ''' </summary>
        Private Shared Function IsStreamContainSegments(stream As PinchStream)
            Dim streamGroup As StreamGroup = TryCast(stream, StreamGroup)
            If streamGroup Is Nothing Then
                Return False
            Else
                Return streamGroup.ContainsSegments
            End If

        End Function

        Public Overrides Function Clone() As Object
            Return New StreamPropertyCalculator(Me)
        End Function

        Protected Overrides Sub InitializeProperties()
            IsInitializingProperties = True
            AddEventHandlers()
            IsInitializingProperties = False
        End Sub

        Default Public Overrides ReadOnly Property Item(columnName As String) As String
            Get
                Return ""
            End Get
        End Property

        Protected Overrides Sub RemoveEventHandlers()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            MyBase.Dispose(disposing)
            ' Clearing the stream after base disposal makes later CalculateUnknowns calls return
            ' immediately.
            _Stream = Nothing
        End Sub

    End Class

End Namespace
