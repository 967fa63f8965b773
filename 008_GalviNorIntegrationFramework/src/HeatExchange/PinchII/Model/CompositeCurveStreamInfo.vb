' Value-type records that carry pinch-analysis data: a stream with its duty, temperature
' difference, hot or cold flag and optional group; a diagnosis for an exchanger or a lone stream,
' with duty, match penalty and cross-pinch loads; and a composite-curve entry that ties a stream
' record to an exchanger ID, an index and pinch points. Each structure's Clone calls a constructor
' that takes an instance of the same type, and those constructors clone the unit objects so the
' copy owns them. Plain assignment of a structure copies only references, so disposing one
' assigned copy disposes loads that the other still holds; use Clone when the loads must be
' independent.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units
Namespace HeatExchange.PinchII.Model

    Public Structure PinchStreamInfo
        Implements System.ICloneable, System.IDisposable

        ''' <summary>
        ''' Backing field for DT; the property reads and writes it with no other logic.
        ''' </summary>
        Private _DT As DeltaTemperature

        ''' <summary>
        '''   Change in temperature
        ''' </summary>
        ''' <value> The new delta temperature </value>
        Public Property DT As DeltaTemperature
            Get
                Return Me._DT
            End Get

            Set(ByVal value As DeltaTemperature)
                Me._DT = value
            End Set
        End Property

        ''' <summary>
        '''   Amount of heat to be shifted
        ''' </summary>
        ''' <value> The new heat load </value>
        Public Property Duty As HeatLoad

        ''' <summary>
        '''   A PinchStream
        ''' </summary>
        ''' <value> The new PinchStream </value>
        Public Property Stream As PinchStream

        ''' <summary>
        '''   Flags if this is a hot stream
        ''' </summary>
        ''' <value> The hot stream boolean </value>
        Public Property IsHotStream As Boolean

        ''' <summary>
        '''   Flags if this is not a hot stream (hot = false)
        ''' </summary>
        Public ReadOnly Property IsColdStream As Boolean
            Get
                Return Not Me.IsHotStream
            End Get
        End Property

        ''' <summary>
        ''' Provides a group
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Group As StreamGroup


        ''' <summary>
        ''' Duty and deltaT are cloned, so a Nothing in either throws. Stream is kept by reference
        ''' and stays shared with the caller. Group is left as Nothing, which ToString reports as
        ''' ungrouped.
        ''' </summary>
        Public Sub New(ByVal stream As PinchStream, ByVal duty As HeatLoad, ByVal deltaT As DeltaTemperature, ByVal isHotStream As Boolean)
            Me.Stream = stream
            Me.Duty = CType(duty.Clone, HeatLoad)
            Me.DT = CType(deltaT.Clone, DeltaTemperature)
            Me.IsHotStream = isHotStream
            Me.Group = Nothing
        End Sub

        ''' <summary>
        ''' Group is cloned as well, so passing Nothing here throws; use the four-argument
        ''' constructor for a stream with no group.
        ''' </summary>
        Public Sub New(ByVal stream As PinchStream, ByVal duty As HeatLoad, ByVal deltaT As DeltaTemperature, ByVal isHotStream As Boolean, ByVal group As StreamGroup)
            Me.Stream = stream
            Me.Duty = CType(duty.Clone, HeatLoad)
            Me.DT = CType(deltaT.Clone, DeltaTemperature)
            Me.IsHotStream = isHotStream
            Me.Group = DirectCast(group.Clone, Model.StreamGroup)
        End Sub

        ''' <summary>
        ''' Unlike the other constructors, this one accepts Nothing members and leaves them as
        ''' Nothing. It also deep-clones Stream, where the others share it. DT is copied through the
        ''' DeltaTemperature constructor, not through Clone.
        ''' </summary>
        Public Sub New(ByVal value As PinchStreamInfo)
            ' Temporary | Linked to problems in PinchProcessPinch
            If ((value.Stream IsNot Nothing)) Then
                Me.Stream = DirectCast(value.Stream.Clone, PinchStream)
            End If
            Me.IsHotStream = value.IsHotStream
            If ((value.DT IsNot Nothing)) Then
                Me.DT = New DeltaTemperature(value.DT)
            End If
            If ((value.Duty IsNot Nothing)) Then
                Me.Duty = CType(value.Duty.Clone, HeatLoad)
            End If
            If (value.Group IsNot Nothing) Then
                Me.Group = DirectCast(value.Group.Clone(), StreamGroup)
            End If
        End Sub


        ''' <summary>
        ''' Returns a boxed copy, so callers must DirectCast the result back to PinchStreamInfo, as
        ''' CompositeCurveStreamInfo does.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return New PinchStreamInfo(Me)
        End Function

        ''' <summary>
        ''' Only DT and Duty are disposed, because the constructors give this value its own copies
        ''' of them. Stream and Group are only dereferenced.
        ''' </summary>
        Public Sub Dispose() Implements System.IDisposable.Dispose
            If (Me.DT IsNot Nothing) Then
                Me.DT.Dispose()
            End If
            If (Me.Duty IsNot Nothing) Then
                Me.Duty.Dispose()
            End If
            Me.DT = Nothing
            Me.Duty = Nothing

            Me.Stream = Nothing

            Me.Group = Nothing

        End Sub

        ''' <summary>
        ''' Temperatures are printed in Celsius whatever units the stream uses. For example, a
        ''' stream named H1 that runs from 150 to 60 with no group gives "H1 - 150°C to 60°C duty :
        ''' " followed by Duty's text. A group adds " group : " and the group's name.
        ''' </summary>
        Public Overrides Function ToString() As String
            If ((Me.Stream IsNot Nothing)) Then
                If Group Is Nothing Then
                    Return String.Format("{0} - {1}°C to {2}°C duty : {3}", Me.Stream.Name, Me.Stream.InitialTemperature.Value(Temperature.Unit.Celsius), Me.Stream.FinalTemperature.Value(Temperature.Unit.Celsius), Me.Duty)
                Else
                    Return String.Format("{0} - {1}°C to {2}°C duty : {3} group : {4}", Me.Stream.Name, Me.Stream.InitialTemperature.Value(Temperature.Unit.Celsius), Me.Stream.FinalTemperature.Value(Temperature.Unit.Celsius), Me.Duty, Group.Name)
                End If
            Else
                Return "{PinchStreamInfo}"
            End If
        End Function

    End Structure

    ''' <summary>
    ''' Built either from an exchanger and its two streams, or from a single stream that has no
    ''' exchanger.
    ''' </summary>
    Public Structure ExchangerDiagnosis
        Implements System.ICloneable, INameAndID, System.IDisposable

        Public Property GUID As Guid Implements INameAndID.GUID

        ''' <summary>
        ''' The streams are left out of XML serialization; HotStreamName and ColdStreamName keep
        ''' them identifiable in the serialized form.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()>
        Public Property ColdStream As PinchStream

        <Xml.Serialization.XmlIgnore()>
        Public Property HotStream As PinchStream

        Public Property ColdStreamName As String
        Public Property ContainEffluentStream As Boolean

        ''' <summary>
        ''' Get or set if the exchanger contains a non match effluent stream
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ContainUnmatchedEffluentStream As Boolean

        Public Property Duty As HeatLoad
        Public Property HotStreamName As String
        Public Property IsChecked As Boolean
        Public Property MatchPenalty As HeatLoad
        Public Property CrossPinch As HeatLoad

        Public Property Name As String Implements INameAndID.Name

        ''' <summary>
        ''' The exchanger's Duty, MatchPenalty and CrossPinch are cloned and must be set. A missing
        ''' stream gives an empty name string, while the matching stream property stays Nothing.
        ''' </summary>
        Public Sub New(ByVal exchanger As IUnit, ByVal isChecked As Boolean, ByVal hotStream As PinchStream, ByVal coldStream As PinchStream, ByVal containEffluentStream As Boolean, ByVal containUnmatchedEffluentStream As Boolean)
            Me.GUID = exchanger.GUID
            Me.Name = exchanger.Name
            If (hotStream IsNot Nothing) Then
                Me.HotStreamName = hotStream.Name
            Else
                Me.HotStreamName = ""
            End If
            If (coldStream IsNot Nothing) Then
                Me.ColdStreamName = coldStream.Name
            Else
                Me.ColdStreamName = ""
            End If
            Me.IsChecked = isChecked
            Me.ContainEffluentStream = containEffluentStream
            Me.ContainUnmatchedEffluentStream = containUnmatchedEffluentStream
            Me.Duty = CType(exchanger.Duty.Clone(), HeatLoad)
            Me.MatchPenalty = CType(exchanger.MatchPenalty.Clone(), HeatLoad)

            Me.CrossPinch = CType(exchanger.CrossPinch.Clone(), HeatLoad)
            Me.ColdStream = coldStream
            Me.HotStream = hotStream
        End Sub

        ''' <summary>
        ''' GUID and Name come from the stream itself. Both stream names are empty, and the streams,
        ''' MatchPenalty and CrossPinch stay Nothing. The one isEffluent flag sets both effluent
        ''' properties.
        ''' </summary>
        Public Sub New(ByVal stream As PinchStream, ByVal isChecked As Boolean, ByVal isEffluent As Boolean)
            Me.GUID = stream.GUID
            Me.Name = stream.Name
            Me.HotStreamName = ""
            Me.ColdStreamName = ""

            Me.Duty = CType(stream.Duty.Clone(), HeatLoad)
            Me.IsChecked = isChecked
            Me.ContainEffluentStream = isEffluent
            Me.ContainUnmatchedEffluentStream = isEffluent
        End Sub

        ''' <summary>
        ''' Creates a copy of the input
        ''' </summary>
        ''' <param name="value"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal value As ExchangerDiagnosis)

            Me.Name = value.Name
            Me.GUID = value.GUID
            Me.HotStreamName = value.HotStreamName
            Me.ColdStreamName = value.ColdStreamName

            ' Duty, MatchPenalty and CrossPinch are cloned when set, and the source's Duty must be
            ' set. The streams are shared, so Dispose on either copy leaves the other's loads
            ' alone.
            Me.Duty = CType(value.Duty.Clone, HeatLoad)
            Me.IsChecked = value.IsChecked
            Me.ContainEffluentStream = value.ContainEffluentStream
            Me.ContainUnmatchedEffluentStream = value.ContainUnmatchedEffluentStream
            ' A diagnosis made from a single stream has no MatchPenalty or CrossPinch, so these
            ' two are guarded while Duty is not.
            If (value.MatchPenalty IsNot Nothing) Then
                Me.MatchPenalty = CType(value.MatchPenalty.Clone, HeatLoad)
            End If
            If (value.CrossPinch IsNot Nothing) Then
                Me.CrossPinch = CType(value.CrossPinch.Clone, HeatLoad)
            End If
            Me.ColdStream = value.ColdStream
            Me.HotStream = value.HotStream
        End Sub

        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return New ExchangerDiagnosis(Me)
        End Function


        Public Overrides Function ToString() As String
            Return Me.Name
        End Function

        ''' <summary>
        ''' Only the three loads are disposed and cleared. The names, flags and shared stream
        ''' references are kept.
        ''' </summary>
        Public Sub Dispose() Implements System.IDisposable.Dispose
            If (Me.Duty IsNot Nothing) Then
                Me.Duty.Dispose()
            End If

            If (Me.MatchPenalty IsNot Nothing) Then
                Me.MatchPenalty.Dispose()
            End If

            If (Me.CrossPinch IsNot Nothing) Then
                Me.CrossPinch.Dispose()
            End If
            Me.Duty = Nothing
            Me.MatchPenalty = Nothing
            Me.CrossPinch = Nothing

        End Sub

    End Structure


    ''' <summary>
    ''' Gives the serialized form a distinct XML type name.
    ''' </summary>
    <Xml.Serialization.XmlType(TypeName:="CompositeCurveStreamInfoPinch2")>
    Public Structure CompositeCurveStreamInfo
        Implements System.ICloneable
        ''' <summary>
        ''' Public fields rather than properties, so callers can change them in place on a variable,
        ''' but not on an element read from a List.
        ''' </summary>
        Public StreamInfo As PinchStreamInfo
        Public Index As Integer
        Public PinchPoints As List(Of PinchPoint)
        Public ExchangerID As Guid

        ''' <summary>
        ''' The stream record is cloned, so later changes to the caller's record don't reach this
        ''' entry. PinchPoints starts as an empty list, never Nothing.
        ''' </summary>
        Public Sub New(streamInfo As PinchStreamInfo, exchangerID As Guid, index As Integer)
            Me.StreamInfo = DirectCast(streamInfo.Clone(), PinchStreamInfo)
            Me.Index = index
            Me.ExchangerID = exchangerID
            PinchPoints = New List(Of PinchPoint)
        End Sub

        Public Sub New(ByVal value As CompositeCurveStreamInfo)
            Me.StreamInfo = DirectCast(value.StreamInfo.Clone(), PinchStreamInfo)
            Me.Index = value.Index
            Me.ExchangerID = value.ExchangerID
            ' The new list holds the same PinchPoint elements as the source, so only the list
            ' itself is independent. A default-constructed source has a Nothing PinchPoints, and
            ' the List constructor throws on it.
            Me.PinchPoints = New List(Of PinchPoint)(value.PinchPoints)
        End Sub

        Public Overrides Function ToString() As String
            ' A default or empty entry has no Stream, so it shows as an empty string.
            If (StreamInfo.Stream Is Nothing) Then Return ""
            Return StreamInfo.Stream.Name
        End Function

        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return New CompositeCurveStreamInfo(Me)
        End Function

    End Structure

End Namespace
