' Models an abstract exchanger that links a process stream to a utility stream in a pinch network.
' It holds the current and original area and duty, the cross-pinch and match-penalty loads, the
' temperature-fixing flags, the retrofit flags and the two stream ids; derived classes supply
' UnitType. Most setters skip unchanged values and raise NotifyPropertyChanged, and the derived
' AdditionnalArea is announced whenever Area or OriginalArea changes. WriteXml emits the values as
' named child elements inside a UtilityExchangerConnector element after the base content, and
' ReadXml matches them back by element name. ResetToOriginalNetworkSettings makes the current area
' and duty the new baseline and clears the retrofit flags.
Imports System.Diagnostics.CodeAnalysis
Imports System.Xml
Imports System.Xml.Serialization

Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model
''' <summary>
''' A class that represent an utility exchanger
''' </summary>
Public MustInherit Class UtilityExchangerConnector
	Inherits StreamConnector
	Implements IUtilityExchanger, IStreamLabelConnector

#Region " Fields "
    ''' <summary>
    ''' Surface.Null and HeatLoad.Null are the "no value" starting state for the area and load
    ''' fields. The Area, CrossPinch and MatchPenalty setters also turn Nothing into these same
    ''' values.
    ''' </summary>
    Private _Area As Surface = Surface.Null
    Private _AreaImproved As Boolean = False
    Private _DutyImproved As Boolean = False

    Private _CrossPinch As HeatLoad = HeatLoad.Null
    Private _Duty As HeatLoad = HeatLoad.Null
    Private _FixColdTin As Boolean = False
    Private _FixColdTout As Boolean = False
    Private _FixHotTin As Boolean = False
    Private _FixHotTout As Boolean = False
    Private _MatchPenalty As HeatLoad = HeatLoad.Null
    Private _OriginalArea As Surface = Surface.Null
    Private _OriginalDuty As HeatLoad = HeatLoad.Null

    ''' <summary>
    ''' _UtilityStreamId has no initializer, but as a Guid structure it starts as Guid.Empty, the
    ''' same as _StreamId.
    ''' </summary>
    Private _StreamId As Guid = Guid.Empty
    Private _UtilityStreamId As Guid
    Private _WasAdded As Boolean = False
    Private _WasModified As Boolean = False

#End Region


#Region " Properties "

    ''' <summary>
    ''' The PROPERTY_ constants serve both as change-notification names and as XML element names in
    ''' WriteXml and ReadXml. Renaming one changes the notification and the stored format together,
    ''' and files written under the old name will no longer be matched.
    ''' </summary>
    Private Const PROPERTY_AREA_IMPROVED As String = "AreaImproved"
    Private Const PROPERTY_DUTY_IMPROVED As String = "DutyImproved"

    ''' <summary>
    ''' Gets the unit type.
    ''' </summary>
    Public MustOverride ReadOnly Property UnitType() As UnitType Implements IUtilityExchanger.UnitType

    ''' <summary>
    ''' Gets the additional area.
    ''' </summary>
    Public ReadOnly Property AdditionnalArea() As Surface Implements IUtilityExchanger.AdditionnalArea
        Get
            ' The difference is taken in square metres whatever units the two surfaces use. For
            ' example, Area 120 m² and OriginalArea 100 m² give 20 m², and a smaller Area gives a
            ' negative result. If UnitUtil.AreValidNumbers rejects either value, Surface.Null is
            ' returned.
            If UnitUtil.AreValidNumbers(Area, OriginalArea) Then
                Return New Surface(Area.Value(Surface.Unit.SquareMetre) - OriginalArea.Value(Surface.Unit.SquareMetre), Surface.Unit.SquareMetre)
            Else : Return Surface.Null
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the exchanger area.
    ''' </summary>
    Public Property Area() As Surface Implements IUtilityExchanger.Area
        Get
            Return _Area
        End Get
        Set(ByVal value As Surface)
            ' Nothing is stored as Surface.Null, so Area never returns Nothing when it was set
            ' through this setter. An equal value returns early without raising any notification.
            If value Is Nothing Then value = Surface.Null
            If value.Equals(_Area) Then Exit Property
            _Area = value
            NotifyPropertyChanged(PROPERTY_AREA)
            ' AdditionnalArea has no backing field and is computed from Area, so its listeners are
            ' told here as well.
            NotifyPropertyChanged(PROPERTY_ADDITIONNAL_AREA)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether the area has been improved through pinch analysis.
    ''' </summary>
    Public Property AreaImproved() As Boolean Implements IUtilityExchanger.AreaImproved
        Get
            Return _AreaImproved
        End Get
        Set(ByVal value As Boolean)
            If value = _AreaImproved Then Exit Property
            _AreaImproved = value
            NotifyPropertyChanged(PROPERTY_AREA_IMPROVED)
        End Set
    End Property

    ''' <summary>
    ''' Plain flag with no change notification. It is cleared by ResetToOriginalNetworkSettings, but
    ''' it is not written by WriteXml, not read by ReadXml, and not compared in Equals.
    ''' </summary>
    Private _AreaReplacedByOriginalArea As Boolean
    ''' <summary>
    ''' Gets or sets whether the area modified  has been replaced by the original area.
    ''' </summary>
    Public Property AreaReplacedByOriginalArea() As Boolean
        Get
            Return _AreaReplacedByOriginalArea
        End Get
        Set(ByVal value As Boolean)
            _AreaReplacedByOriginalArea = value
        End Set
    End Property

    ''' <summary>
    ''' Auto-property that raises no notification; PROPERTY_COMMENT is used only as its XML element
    ''' name.
    ''' </summary>
    Public Property Comment() As String = String.Empty Implements IUtilityExchanger.Comment

    Private Const PROPERTY_COMMENT As String = "Comment"

    ''' <summary>
    ''' Gets or sets the cross pinch load.
    ''' </summary>
    Public Property CrossPinch() As HeatLoad Implements IUtilityExchanger.CrossPinch
        Get
            Return _CrossPinch
        End Get
        Set(ByVal value As HeatLoad)
            ' Same Nothing-to-Null mapping and early exit as Area, but this setter raises no
            ' change notification at all.
            If value Is Nothing Then value = HeatLoad.Null
            If value.Equals(_CrossPinch) Then Exit Property
            _CrossPinch = value
        End Set
    End Property

    Protected Const PROPERTY_CROSS_PINCH As String = "CrossPinch"

    ''' <summary>
    ''' Gets or sets the duty.
    ''' </summary>
    Public Property Duty() As HeatLoad Implements IUtilityExchanger.Duty
        Get
            Return _Duty
        End Get
        Set(ByVal value As HeatLoad)
            ' Stores the result of Clone instead of the caller's instance. It notifies on every
            ' assignment, even when the value has not changed.
            _Duty = value.Clone()
            NotifyPropertyChanged(PROPERTY_DUTY)
        End Set
    End Property


    Protected Const PROPERTY_DUTY As String = "Duty"

    ''' <summary>
    ''' Gets or sets whether to fix the cold inlet temperature.
    ''' </summary>
    Public Property FixColdTin() As Boolean Implements IUtilityExchanger.FixColdTin
        Get
            Return _FixColdTin
        End Get
        Set(ByVal value As Boolean)
            If value = _FixColdTin Then Exit Property
            _FixColdTin = value
            NotifyPropertyChanged(PROPERTY_FIXCOLDTIN)
        End Set
    End Property
    Private Const PROPERTY_FIXCOLDTIN As String = "FixColdTin"

    ''' <summary>
    ''' Gets or sets whether to fix the cold outlet temperature.
    ''' </summary>
    Public Property FixColdTout() As Boolean Implements IUtilityExchanger.FixColdTout
        Get
            Return _FixColdTout
        End Get
        Set(ByVal value As Boolean)
            If value = _FixColdTout Then Exit Property
            _FixColdTout = value
            NotifyPropertyChanged(PROPERTY_FIXCOLDTOUT)
        End Set
    End Property
    Private Const PROPERTY_FIXCOLDTOUT As String = "FixColdTout"

    ''' <summary>
    ''' Gets or sets whether to fix the hot inlet temperature.
    ''' </summary>
    Public Property FixHotTin() As Boolean Implements IUtilityExchanger.FixHotTin
        Get
            Return _FixHotTin
        End Get
        Set(ByVal value As Boolean)
            If value = _FixHotTin Then Exit Property
            _FixHotTin = value
            NotifyPropertyChanged(PROPERTY_FIXHOTTIN)
        End Set
    End Property
    Private Const PROPERTY_FIXHOTTIN As String = "FixHotTin"

    ''' <summary>
    ''' Gets or sets whether to fix the hot outlet temperature.
    ''' </summary>
    Public Property FixHotTout() As Boolean Implements IUtilityExchanger.FixHotTout
        Get
            Return _FixHotTout
        End Get
        Set(ByVal value As Boolean)
            If value = _FixHotTout Then Exit Property
            _FixHotTout = value
            NotifyPropertyChanged(PROPERTY_FIXHOTTOUT)
        End Set
    End Property
    Private Const PROPERTY_FIXHOTTOUT As String = "FixHotTout"

    ''' <summary>
    ''' Gets or sets the match penalty.
    ''' </summary>
    Public Property MatchPenalty() As HeatLoad Implements IUtilityExchanger.MatchPenalty
        Get
            Return _MatchPenalty
        End Get
        Set(ByVal value As HeatLoad)
            ' Follows the CrossPinch pattern: Nothing becomes HeatLoad.Null, equal values are
            ' ignored, and no notification is raised.
            If value Is Nothing Then value = HeatLoad.Null
            If value.Equals(_MatchPenalty) Then Exit Property
            _MatchPenalty = value
        End Set
    End Property

    Protected Const PROPERTY_MATCH_PENALTY As String = "MatchPenalty"
    Protected Const PROPERTY_ADDITIONNAL_AREA As String = "AdditionnalArea"
    Protected Const PROPERTY_AREA As String = "Area"

    ''' <summary>
    ''' Gets or sets the original area.
    ''' </summary>
    Public Property OriginalArea() As Surface Implements IUtilityExchanger.OriginalArea
        Get
            Return _OriginalArea
        End Get
        Set(ByVal value As Surface)
            ' Unlike Area, there is no Nothing mapping and no equality check, so every assignment
            ' raises both OriginalArea and the derived AdditionnalArea.
            _OriginalArea = value
            NotifyPropertyChanged(PROPERTY_ORIGINAL_AREA)
            NotifyPropertyChanged(PROPERTY_ADDITIONNAL_AREA)

        End Set
    End Property
    Protected Const PROPERTY_ORIGINAL_AREA As String = "OriginalArea"

    ''' <summary>
    ''' Gets or sets the original duty.
    ''' </summary>
    Public Property OriginalDuty() As HeatLoad Implements IUtilityExchanger.OriginalDuty
        Get
            Return _OriginalDuty
        End Get
        Set(ByVal value As HeatLoad)
            ' Every assignment notifies, including when the value is unchanged.
            _OriginalDuty = value
            NotifyPropertyChanged(PROPERTY_ORIGINAL_DUTY)
        End Set
    End Property
    Protected Const PROPERTY_ORIGINAL_DUTY As String = "OriginalDuty"

    ''' <summary>
    ''' Gets or sets the stream's id.
    ''' </summary>
    Public Property StreamId() As Guid Implements IStreamLabelConnector.StreamId
        Get
            Return _StreamId
        End Get
        Set(ByVal value As Guid)
            ' Changing StreamId raises no notification, unlike UtilityStreamId.
            _StreamId = value
        End Set
    End Property
    Protected Const PROPERTY_STREAMID As String = "StreamId"


    ''' <summary>
    ''' Gets or sets the utility stream's id.
    ''' </summary>
    Public Property UtilityStreamId() As Guid
        Get
            Return _UtilityStreamId
        End Get
        Set(ByVal value As Guid)
            ' Notifies on every assignment, including repeats of the same Guid.
            _UtilityStreamId = value
            NotifyPropertyChanged(PROPERTY_UTILITY_STREAMID)
        End Set
    End Property
    Protected Const PROPERTY_UTILITY_STREAMID As String = "UtilityStreamId"

    ''' <summary>
    ''' Gets or sets whether the exchanger was added after the target.
    ''' </summary>
    Public Property WasAdded() As Boolean Implements IUtilityExchanger.WasAdded
        Get
            Return _WasAdded
        End Get
        Set(ByVal value As Boolean)
            If value = _WasAdded Then Exit Property
            _WasAdded = value
            NotifyPropertyChanged(PROPERTY_WAS_ADDED)
        End Set
    End Property
    Private Const PROPERTY_WAS_ADDED As String = "WasAdded"

    ''' <summary>
    ''' Gets or sets whether the exchanger was modified after the target.
    ''' </summary>
    Public Property WasModified() As Boolean Implements IUtilityExchanger.WasModified
        Get
            Return _WasModified
        End Get
        Set(ByVal value As Boolean)
            If value = _WasModified Then Exit Property
            _WasModified = value
            NotifyPropertyChanged(PROPERTY_WAS_MODIFIED)
        End Set
    End Property
    Private Const PROPERTY_WAS_MODIFIED As String = "WasModified"

    Private Const PROPERTY_WAS_RETROFITTED As String = "WasRetrofitted"

    ''' <summary>
    ''' Gets whether the exchanger was modified or added.
    ''' </summary>
    Public ReadOnly Property WasRetrofitted() As Boolean Implements IUtilityExchanger.WasRetrofitted
        Get
            ' Uses non-short-circuit Or; for example, WasAdded False with WasModified True gives
            ' True. Setting either flag does not raise a WasRetrofitted notification.
            Return WasAdded Or WasModified
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets whether the duty has been emproved through the modification of the work on which the network in based
    ''' </summary>
    Public Property DutyImproved() As Boolean Implements IUtilityExchanger.DutyImproved
        Get
            Return _DutyImproved
        End Get
        Set(ByVal value As Boolean)
            If value = _DutyImproved Then Exit Property
            _DutyImproved = value
            NotifyPropertyChanged(PROPERTY_DUTY_IMPROVED)
        End Set
    End Property

    Protected Const PROPERTY_UTILITY_EXCHANGER_CONNECTOR As String = "UtilityExchangerConnector"

#End Region


#Region " Construtors "

    ''' <summary>
    ''' Leaves every field at its initializer value, so the Null sentinels and False flags apply.
    ''' </summary>
    Protected Sub New()
        AreaReplacedByOriginalArea = False
    End Sub


    ''' <summary>
    ''' Writes the backing fields directly instead of going through the setters, so the new object
    ''' raises no notifications while it is built. Load and surface values are taken through Clone
    ''' rather than shared with the source.
    ''' </summary>
    Protected Sub New(ByVal copy As UtilityExchangerConnector)
        MyBase.New(copy)
        AreaReplacedByOriginalArea = False
        _Area = copy.Area.Clone()
        _AreaImproved = copy.AreaImproved
        _DutyImproved = copy.DutyImproved
        Comment = copy.Comment
        _CrossPinch = copy.CrossPinch.Clone()
        _Duty = copy.Duty.Clone()
        _FixColdTin = copy.FixColdTin
        _FixColdTout = copy.FixColdTout
        _FixHotTin = copy.FixHotTin
        _FixHotTout = copy.FixHotTout
        _MatchPenalty = copy.MatchPenalty.Clone()
        _OriginalArea = copy.OriginalArea.Clone()
        _OriginalDuty = copy.OriginalDuty.Clone()
        _StreamId = copy.StreamId
        _UtilityStreamId = copy.UtilityStreamId
        _WasAdded = copy.WasAdded
        _WasModified = copy.WasModified
        AreaReplacedByOriginalArea = copy.AreaReplacedByOriginalArea
    End Sub

#End Region


#Region " Methods "

    ''' <summary>
    ''' Goes through the public setters, so listeners hear about each value that differs. Comment,
    ''' DutyImproved and AreaReplacedByOriginalArea are not copied. Returns False without changing
    ''' anything when otherObject is not a UtilityExchangerConnector.
    ''' </summary>
    Public Overrides Function CopyObjectProperties(ByVal otherObject As Object) As Boolean
        Dim copy As UtilityExchangerConnector = TryCast(otherObject, UtilityExchangerConnector)
        If copy Is Nothing Then Return False
        Area = copy.Area
        AreaImproved = copy.AreaImproved
        CrossPinch = copy.CrossPinch
        Duty = copy.Duty
        FixColdTin = copy.FixColdTin
        FixColdTout = copy.FixColdTout
        FixHotTin = copy.FixHotTin
        FixHotTout = copy.FixHotTout
        MatchPenalty = copy.MatchPenalty
        OriginalArea = copy.OriginalArea
        OriginalDuty = copy.OriginalDuty
        StreamId = copy.StreamId
        UtilityStreamId = copy.UtilityStreamId
        WasAdded = copy.WasAdded
        WasModified = copy.WasModified
        ' The overall result is whatever the base class reports after it copies its own part.
        Return MyBase.CopyObjectProperties(copy)
    End Function

    ''' <summary>
    ''' Compares the same values that GetHashCode mixes, then defers to the base class. Comment and
    ''' AreaReplacedByOriginalArea do not take part.
    ''' </summary>
    Public Overrides Function Equals(ByVal other As Object) As Boolean
        Dim that As UtilityExchangerConnector = TryCast(other, UtilityExchangerConnector)

        If that Is Nothing Then Return False
        If Not Me.Area.Equals(that.Area) Then Return False
        ' The load fields are compared only when this object's own field is not Nothing; when it
        ' is Nothing, that check is skipped.
        If Me._CrossPinch IsNot Nothing AndAlso Not Me._CrossPinch.Equals(that.CrossPinch) Then Return False
        If Me._Duty IsNot Nothing AndAlso Not Me._Duty.Equals(that.Duty) Then Return False
        If Not Me.FixColdTin = that.FixColdTin Then Return False
        If Not Me.FixColdTout = that.FixColdTout Then Return False
        If Not Me.FixHotTin = that.FixHotTin Then Return False
        If Not Me.FixHotTout = that.FixHotTout Then Return False
        If Me._MatchPenalty IsNot Nothing AndAlso Not Me._MatchPenalty.Equals(that.MatchPenalty) Then Return False
        If Me._OriginalArea <> that.OriginalArea Then Return False
        If Not Me.OriginalDuty.Equals(that.OriginalDuty) Then Return False
        If Not Me._StreamId.Equals(that.StreamId) Then Return False
        If Not Me._UtilityStreamId.Equals(that.UtilityStreamId) Then Return False
        If Not Me._AreaImproved = that.AreaImproved Then Return False
        If Not Me._DutyImproved = that.DutyImproved Then Return False
        If Not Me._WasAdded = that.WasAdded Then Return False
        If Not Me._WasModified = that.WasModified Then Return False

        ' Passes the untyped argument on, so the base class does its own type check.
        Return MyBase.Equals(other)
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Starts from the base hash and XORs in each value. A field that is Nothing contributes
        ' nothing, which matches Equals skipping those fields.
        Dim hash As Integer = MyBase.GetHashCode()

        If Area IsNot Nothing Then hash = hash Xor Area.GetHashCode()
        If Me._CrossPinch IsNot Nothing Then hash = hash Xor Me._CrossPinch.GetHashCode()
        If Me._Duty IsNot Nothing Then hash = hash Xor Me._Duty.GetHashCode()
        ' A Boolean hashes to 1 when True and 0 when False. The eight flags therefore only toggle
        ' the lowest bit: two True flags cancel out, and three leave it flipped once.
        hash = hash Xor Me.FixColdTin.GetHashCode()
        hash = hash Xor Me.FixColdTout.GetHashCode()
        hash = hash Xor Me.FixHotTin.GetHashCode()
        hash = hash Xor Me.FixHotTout.GetHashCode()
        If Me._MatchPenalty IsNot Nothing Then hash = hash Xor Me._MatchPenalty.GetHashCode()
        If Me._OriginalArea IsNot Nothing Then hash = hash Xor Me._OriginalArea.GetHashCode()
        If Me.OriginalDuty IsNot Nothing Then hash = hash Xor Me.OriginalDuty.GetHashCode()
        hash = hash Xor _StreamId.GetHashCode()
        hash = hash Xor _UtilityStreamId.GetHashCode()
        hash = hash Xor _AreaImproved.GetHashCode()
        hash = hash Xor _DutyImproved.GetHashCode()
        hash = hash Xor _WasAdded.GetHashCode()
        hash = hash Xor _WasModified.GetHashCode()

        Return hash
    End Function


    ''' <summary>
    ''' Expects the reader to be on this object's wrapper start element. It then walks the child
    ''' nodes, dispatches on element names, and returns after stepping past the element whose name
    ''' matches the one it started on. Because each value is found by name, the order of the
    ''' children does not matter. Fields are assigned directly, so most values raise no
    ''' notification.
    ''' </summary>
    Public Overrides Sub ReadXml(ByVal reader As XmlReader)
        ' The wrapper name is remembered here because it is the only stop condition: the loop ends
        ' when the reader next shows a node with this name, normally the closing tag.
        Dim nodeName As String = reader.Name
        Dim skipReadAtEnd As Boolean = True
        ' Moves off the wrapper start tag onto its first child.
        reader.Read()
        Dim serializer As XmlSerializer

        While Not reader.EOF
            Select Case reader.NodeType
                Case XmlNodeType.Element
                    Select Case reader.Name
                        ' skipReadAtEnd is set to False so that no extra Read follows, and the
                        ' reader stays wherever MyBase.ReadXml left it.
                        Case STR_STREAMCONNECTOR : MyBase.ReadXml(reader) : skipReadAtEnd = False
                        Case PROPERTY_COMMENT : reader.Read()
                            serializer = New XmlSerializer(GetType(String)) : Comment = serializer.Deserialize(reader)
                            skipReadAtEnd = True
                        Case PROPERTY_CROSS_PINCH : reader.Read()
                            serializer = New XmlSerializer(GetType(HeatLoad)) : _CrossPinch = serializer.Deserialize(reader)
                            skipReadAtEnd = True
                        Case PROPERTY_DUTY : reader.Read()
                            serializer = New XmlSerializer(GetType(HeatLoad)) : _Duty = serializer.Deserialize(reader)
                            skipReadAtEnd = True
                        ' Simple value pattern: Read steps onto the text node, TryParse fills the
                        ' field, and Read moves to the end tag. For an empty element such as
                        ' <FixColdTin/>, the field keeps its current value. An unparsable text
                        ' sets it to False, because Boolean.TryParse writes False on failure.
                        Case PROPERTY_FIXCOLDTIN
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then Boolean.TryParse(reader.Value, _FixColdTin)
                                reader.Read()
                            End If
                            skipReadAtEnd = True
                        Case PROPERTY_FIXCOLDTOUT
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then Boolean.TryParse(reader.Value, _FixColdTout)
                                reader.Read()
                            End If
                            skipReadAtEnd = True
                        Case PROPERTY_FIXHOTTIN
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then Boolean.TryParse(reader.Value, _FixHotTin)
                                reader.Read()
                            End If
                            skipReadAtEnd = True
                        Case PROPERTY_FIXHOTTOUT
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then Boolean.TryParse(reader.Value, _FixHotTout)
                                reader.Read()
                            End If
                            skipReadAtEnd = True
                        Case PROPERTY_MATCH_PENALTY : reader.Read()
                            serializer = New XmlSerializer(GetType(HeatLoad)) : _MatchPenalty = serializer.Deserialize(reader)
                            skipReadAtEnd = True
                        Case PROPERTY_AREA : reader.Read() : serializer = New XmlSerializer(GetType(Surface)) : _Area = serializer.Deserialize(reader) : skipReadAtEnd = True
                        Case PROPERTY_ORIGINAL_AREA : reader.Read()
                            serializer = New XmlSerializer(GetType(Surface)) : _OriginalArea = serializer.Deserialize(reader)
                            skipReadAtEnd = True
                        Case PROPERTY_ORIGINAL_DUTY : reader.Read()
                            serializer = New XmlSerializer(GetType(HeatLoad)) : _OriginalDuty = serializer.Deserialize(reader)
                            skipReadAtEnd = True
                        Case PROPERTY_STREAMID
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                ' A property passed ByRef is written back by Visual Basic after
                                ' the call, so the parsed Guid goes through the StreamId setter.
                                ' On a parse failure, Guid.TryParse yields Guid.Empty, and that
                                ' value is written back too.
                                If reader.HasValue Then Guid.TryParse(reader.Value, StreamId)
                                reader.Read()
                            End If
                            skipReadAtEnd = True
                        Case PROPERTY_UTILITY_STREAMID
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then Guid.TryParse(reader.Value, UtilityStreamId)
                                reader.Read()
                            End If
                            skipReadAtEnd = True
                        Case PROPERTY_WAS_RETROFITTED
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then Boolean.TryParse(reader.Value, WasRetrofitted)
                                reader.Read()
                            End If
                            skipReadAtEnd = True
                        Case PROPERTY_WAS_ADDED
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then Boolean.TryParse(reader.Value, _WasAdded)
                                reader.Read()
                            End If
                            skipReadAtEnd = True
                        Case PROPERTY_WAS_MODIFIED
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then Boolean.TryParse(reader.Value, _WasModified)
                                reader.Read()
                            End If
                            skipReadAtEnd = True
                        Case PROPERTY_AREA_IMPROVED
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then Boolean.TryParse(reader.Value, _AreaImproved)
                                reader.Read()
                            End If
                            skipReadAtEnd = True
                        Case PROPERTY_DUTY_IMPROVED
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then Boolean.TryParse(reader.Value, _DutyImproved)
                                reader.Read()
                            End If
                            skipReadAtEnd = True
                    End Select
            End Select

            ' Steps past the end tag of the element just handled, or past any node not matched
            ' above, one node per pass. It is skipped only directly after the base class call.
            If skipReadAtEnd Then reader.Read()
            If Not skipReadAtEnd Then skipReadAtEnd = True

            ' Reaching the remembered name means the wrapper is finished, so the reader is moved
            ' past it before returning.
            If reader.Name = nodeName Then
                reader.Read()
                Exit Sub
            End If
        End While

    End Sub

    ''' <summary>
    ''' Writes a UtilityExchangerConnector wrapper and the base content, then one child element per
    ''' value. The element names must stay in step with the cases in ReadXml.
    ''' AreaReplacedByOriginalArea is not written.
    ''' </summary>
    Public Overrides Sub WriteXml(ByVal writer As XmlWriter)
        writer.WriteStartElement(PROPERTY_UTILITY_EXCHANGER_CONNECTOR)
        MyBase.WriteXml(writer)

        writer.WriteStartElement(PROPERTY_CROSS_PINCH)
        ' One HeatLoad serializer is reused for CrossPinch, Duty and MatchPenalty. Surface values
        ' get their own serializer.
        Dim serializer As New XmlSerializer(GetType(HeatLoad))
        serializer.Serialize(writer, _CrossPinch)
        writer.WriteEndElement()

        writer.WriteStartElement(PROPERTY_DUTY)
        serializer.Serialize(writer, _Duty)
        writer.WriteEndElement()

        writer.WriteStartElement(PROPERTY_MATCH_PENALTY)
        serializer.Serialize(writer, _MatchPenalty)
        writer.WriteEndElement()

        writer.WriteStartElement(PROPERTY_AREA)
        serializer = New XmlSerializer(GetType(Surface))
        serializer.Serialize(writer, _Area)
        writer.WriteEndElement()

        writer.WriteStartElement(PROPERTY_ORIGINAL_AREA)
        serializer = New XmlSerializer(GetType(Surface))
        serializer.Serialize(writer, _OriginalArea)
        writer.WriteEndElement()

        writer.WriteStartElement(PROPERTY_ORIGINAL_DUTY)
        serializer = New XmlSerializer(GetType(HeatLoad))
        serializer.Serialize(writer, _OriginalDuty)
        writer.WriteEndElement()

        writer.WriteStartElement(PROPERTY_STREAMID)
        ' Guid.ToString gives the default hyphenated form, which Guid.TryParse in ReadXml accepts.
        writer.WriteValue(StreamId.ToString())
        writer.WriteEndElement()

        writer.WriteStartElement(PROPERTY_UTILITY_STREAMID)
        writer.WriteValue(UtilityStreamId.ToString())
        writer.WriteEndElement()

        writer.WriteStartElement(PROPERTY_WAS_ADDED)
        ' Boolean.ToString writes "True" or "False", which Boolean.TryParse reads back regardless
        ' of case.
        writer.WriteValue(_WasAdded.ToString())
        writer.WriteEndElement()
        writer.WriteStartElement(PROPERTY_WAS_MODIFIED)
        writer.WriteValue(_WasModified.ToString())
        writer.WriteEndElement()
        writer.WriteStartElement(PROPERTY_AREA_IMPROVED)
        writer.WriteValue(_AreaImproved.ToString())
        writer.WriteEndElement()
        writer.WriteStartElement(PROPERTY_DUTY_IMPROVED)
        writer.WriteValue(_DutyImproved.ToString())
        writer.WriteEndElement()
        writer.WriteStartElement(PROPERTY_FIXCOLDTIN)
        writer.WriteValue(_FixColdTin.ToString())
        writer.WriteEndElement()
        writer.WriteStartElement(PROPERTY_FIXCOLDTOUT)
        writer.WriteValue(_FixColdTout.ToString())
        writer.WriteEndElement()
        writer.WriteStartElement(PROPERTY_FIXHOTTIN)
        writer.WriteValue(_FixHotTin.ToString())
        writer.WriteEndElement()
        writer.WriteStartElement(PROPERTY_FIXHOTTOUT)
        writer.WriteValue(_FixHotTout.ToString())
        writer.WriteEndElement()


        ' Comment is serialized as a string element, matching the String deserializer used for it
        ' in ReadXml.
        serializer = New XmlSerializer(GetType(String))
        writer.WriteStartElement(PROPERTY_COMMENT)
        serializer.Serialize(writer, Me.Comment)
        writer.WriteEndElement()

        writer.WriteEndElement()
    End Sub


    ''' <summary>
    ''' Sets an utility exchanger to default values 
    ''' </summary>
    Public Sub ResetToOriginalNetworkSettings() Implements IUtilityExchanger.ResetToOriginalNetworkSettings
        ' Assigns the fields directly, so none of these changes raise notifications. The Fix
        ' flags, CrossPinch, MatchPenalty and both stream ids are left as they are.
        _WasAdded = False
        _WasModified = False
        ' The current Area and Duty become the baseline, so AdditionnalArea afterwards works out
        ' to zero when both values are valid numbers.
        _OriginalArea = Area.Clone()
        _OriginalDuty = Duty.Clone()
        _AreaImproved = False
        _DutyImproved = False
        _AreaReplacedByOriginalArea = False
    End Sub
#End Region

End Class
End Namespace
