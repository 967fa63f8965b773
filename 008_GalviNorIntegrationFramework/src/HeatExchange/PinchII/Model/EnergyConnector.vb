' Holds the load values, fixed-temperature flags, stream id, comment and retrofit flags that
' heat-exchange connectors share, layered over the StreamConnector base. Most setters skip
' unchanged values and raise NotifyPropertyChanged with the names from the Constants region, while
' CrossPinch and MatchPenalty store without notifying. Copying, equality, hashing and XML handle
' the same members and then defer to the base class, so a member added here must be added to each
' of them. WriteXml emits an EnergyConnector element with the base content first, and ReadXml
' reads the children back by name in any order.
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports System.Xml
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.Interfaces

Namespace HeatExchange.PinchII.Model
  Public MustInherit Class EnergyConnector
    Inherits StreamConnector
    Implements IUnit
    Implements IStreamLabelConnector

#Region "Constants"
    ''' <summary>
    ''' Element and notification names; ReadXml and WriteXml share them, so changing a value changes
    ''' the stored format, and files written before would no longer load that member.
    ''' </summary>
    Private Const PROPERTY_AREA_IMPROVED As String = "AreaImproved"
    Private Const PROPERTY_COMMENT As String = "Commment"
    ''' <summary>
    ''' Name of the wrapper element WriteXml emits; ReadXml doesn't check it and instead stops at
    ''' whatever element name it started on.
    ''' </summary>
    Protected Const PROPERTY_ENERGY_CONNECTOR As String = "EnergyConnector"
    Protected Const PROPERTY_CROSS_PINCH As String = "CrossPinch"
    Protected Const PROPERTY_DUTY As String = "Duty"
    Private Const PROPERTY_FIXCOLDTIN As String = "FixColdTin"
    Private Const PROPERTY_FIXCOLDTOUT As String = "FixColdTout"
    Private Const PROPERTY_FIXHOTTIN As String = "FixHotTin"
    Private Const PROPERTY_FIXHOTTOUT As String = "FixHotTout"
    Protected Const PROPERTY_MATCHPENALTY As String = "MatchPenalty"
    Protected Const PROPERTY_STREAMID As String = "StreamId"
    Private Const PROPERTY_WAS_ADDED As String = "WasAdded"
    Private Const PROPERTY_WAS_MODIFIED As String = "WasModified"
    Private Const PROPERTY_WAS_RETROFITTED As String = "WasRetrofitted"
#End Region

#Region "Attributes"
    Private _AreaImproved As Boolean = False
    ''' <summary>
    ''' The three loads start as HeatLoad.Null() instances rather than Nothing, so the copy
    ''' constructor can clone them and WriteXml can serialize them on a fresh object.
    ''' </summary>
    Private _CrossPinch As HeatLoad = HeatLoad.Null()
    Private _Duty As HeatLoad = HeatLoad.Null()
    Private _FixColdTin As Boolean = False
    Private _FixColdTout As Boolean = False
    Private _FixHotTin As Boolean = False
    Private _FixHotTout As Boolean = False
    Private _MatchPenalty As HeatLoad = HeatLoad.Null()
    Private _WasAdded As Boolean = False
    Private _WasModified As Boolean = False
#End Region

#Region "Properties"
    ''' <summary>
    ''' Each concrete connector supplies its own kind.
    ''' </summary>
    Public MustOverride ReadOnly Property UnitType As UnitType Implements IUnit.UnitType

    Public Property AreaImproved As Boolean Implements IWasRetrofitted.AreaImproved
      Get
        Return _AreaImproved
      End Get
      Set(ByVal value As Boolean)
        ' An equal value returns early, so listeners hear nothing when nothing changed; the other
        ' flag setters follow the same pattern.
        If value = _AreaImproved Then Return
        _AreaImproved = value
        NotifyPropertyChanged(PROPERTY_AREA_IMPROVED)
      End Set
    End Property

    ''' <summary>
    ''' Auto property: set without a change notification and left out of Equals and GetHashCode, so
    ''' two connectors differing only in comment compare equal.
    ''' </summary>
    Public Property Comment As String = String.Empty Implements IUnit.Comment

    Public Property CrossPinch As HeatLoad Implements IUnit.CrossPinch
      Get
        Return _CrossPinch
      End Get
      Set(ByVal value As HeatLoad)
        ' Nothing becomes the null load, so this setter never leaves the field Nothing; an equal
        ' value returns early, and unlike the flag setters no change notification is raised.
        If value Is Nothing Then value = HeatLoad.Null
        If value.Equals(_CrossPinch) Then Return
        _CrossPinch = value
      End Set
    End Property

    Public Property Duty As HeatLoad Implements IUnit.Duty
      Get
        Return _Duty
      End Get
      Set(ByVal value As HeatLoad)
        ' Stores a clone so later changes to the caller's object don't reach this connector; value
        ' must not be Nothing, as Clone is called on it, and the notification fires even when the
        ' new duty equals the old one.
        _Duty = CType(value.Clone, HeatLoad)
        NotifyPropertyChanged(PROPERTY_DUTY)
      End Set
    End Property

    Public Property FixColdTin As Boolean Implements IUnit.FixColdTin
      Get
        Return _FixColdTin
      End Get
      Set(ByVal value As Boolean)
        If value = _FixColdTin Then Return
        _FixColdTin = value
        NotifyPropertyChanged(PROPERTY_FIXCOLDTIN)
      End Set
    End Property

    Public Property FixColdTout As Boolean Implements IUnit.FixColdTout
      Get
        Return _FixColdTout
      End Get
      Set(ByVal value As Boolean)
        If value = _FixColdTout Then Return
        _FixColdTout = value
        NotifyPropertyChanged(PROPERTY_FIXCOLDTOUT)
      End Set
    End Property

    Public Property FixHotTin As Boolean Implements IUnit.FixHotTin
      Get
        Return _FixHotTin
      End Get
      Set(ByVal value As Boolean)
        If value = _FixHotTin Then Return
        _FixHotTin = value
        NotifyPropertyChanged(PROPERTY_FIXHOTTIN)
      End Set
    End Property

    Public Property FixHotTout As Boolean Implements IUnit.FixHotTout
      Get
        Return _FixHotTout
      End Get
      Set(ByVal value As Boolean)
        If value = _FixHotTout Then Return
        _FixHotTout = value
        NotifyPropertyChanged(PROPERTY_FIXHOTTOUT)
      End Set
    End Property

    Public Property MatchPenalty As HeatLoad Implements IUnit.MatchPenalty
      Get
        Return _MatchPenalty
      End Get
      Set(ByVal value As HeatLoad)
        ' Same Nothing-to-null and equality rule as CrossPinch, also without notification; the
        ' caller's instance is stored as is, not cloned.
        If value Is Nothing Then value = HeatLoad.Null
        If value.Equals(_MatchPenalty) Then Return
        _MatchPenalty = value
      End Set
    End Property

    ''' <summary>
    ''' Guid.Empty until set or read from XML.
    ''' </summary>
    Public Property StreamId As Guid = System.Guid.Empty Implements IStreamLabelConnector.StreamId

    Public Property WasAdded As Boolean Implements IWasRetrofitted.WasAdded
      Get
        Return _WasAdded
      End Get
      Set(ByVal value As Boolean)
        If value = _WasAdded Then Return
        _WasAdded = value
        NotifyPropertyChanged(PROPERTY_WAS_ADDED)
      End Set
    End Property

    Public Property WasModified As Boolean Implements IWasRetrofitted.WasModified
      Get
        Return _WasModified
      End Get
      Set(ByVal value As Boolean)
        If value = _WasModified Then Return
        _WasModified = value
        NotifyPropertyChanged(PROPERTY_WAS_MODIFIED)
      End Set
    End Property

    Public ReadOnly Property WasRetrofitted As Boolean Implements IWasRetrofitted.WasRetrofitted
      Get
        ' AreaImproved doesn't count: a connector with only AreaImproved True reports False here.
        Return WasAdded Or WasModified
      End Get
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Fields keep their initial values: null loads, False flags, empty comment and Guid.Empty.
    ''' </summary>
    Protected Sub New()
      ' Nothing to do
    End Sub

    ''' <summary>
    ''' The three loads are cloned so the new connector owns its own instances, and fields are set
    ''' directly, so no change notifications fire while copying.
    ''' </summary>
    Protected Sub New(ByVal copy As EnergyConnector)
      MyBase.New(copy)
      _AreaImproved = copy.AreaImproved
      Comment = copy.Comment
      _CrossPinch = CType(copy.CrossPinch.Clone, HeatLoad)
      _Duty = CType(copy.Duty.Clone, HeatLoad)
      _FixColdTin = copy.FixColdTin
      _FixColdTout = copy.FixColdTout
      _FixHotTin = copy.FixHotTin
      _FixHotTout = copy.FixHotTout
      _MatchPenalty = CType(copy.MatchPenalty.Clone, HeatLoad)
      _StreamId = copy.StreamId
      _WasAdded = copy.WasAdded
      _WasModified = copy.WasModified
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Updates this connector in place through the public setters, so listeners are notified for
    ''' each changed flag and for Duty; returns False and changes nothing when otherObject isn't an
    ''' EnergyConnector, else the base result.
    ''' </summary>
    Public Overrides Function CopyObjectProperties(ByVal otherObject As Object) As Boolean
      Dim otherEnergyConnector = TryCast(otherObject, EnergyConnector)
      If otherEnergyConnector Is Nothing Then Return False

      AreaImproved = otherEnergyConnector.AreaImproved
      ' CrossPinch and MatchPenalty are assigned by reference, so both connectors then share those
      ' load instances, while Duty is cloned here and again by its setter.
      CrossPinch = otherEnergyConnector.CrossPinch
      Duty = CType(otherEnergyConnector.Duty.Clone, HeatLoad)
      FixColdTin = otherEnergyConnector.FixColdTin
      FixColdTout = otherEnergyConnector.FixColdTout
      FixHotTin = otherEnergyConnector.FixHotTin
      FixHotTout = otherEnergyConnector.FixHotTout
      MatchPenalty = otherEnergyConnector.MatchPenalty
      StreamId = otherEnergyConnector.StreamId
      WasAdded = otherEnergyConnector.WasAdded
      WasModified = otherEnergyConnector.WasModified

      Return MyBase.CopyObjectProperties(otherEnergyConnector)
    End Function

    ''' <summary>
    ''' Value equality over the same members GetHashCode combines, ending with the base comparison.
    ''' </summary>
    Public Overrides Function Equals(ByVal other As Object) As Boolean
      Dim otherEnergyConnector = TryCast(other, EnergyConnector)
      If otherEnergyConnector Is Nothing Then Return False

      ' Comparing fields
      If (CrossPinch IsNot Nothing AndAlso Not CrossPinch.Equals(otherEnergyConnector.CrossPinch)) Then Return False
      ' A Nothing load on this side skips the check for that load.
      If (_Duty IsNot Nothing AndAlso Not _Duty.Equals(otherEnergyConnector.Duty)) Then Return False
      If Not FixColdTin = otherEnergyConnector.FixColdTin Then Return False
      If Not FixColdTout = otherEnergyConnector.FixColdTout Then Return False
      If Not FixHotTin = otherEnergyConnector.FixHotTin Then Return False
      If Not FixHotTout = otherEnergyConnector.FixHotTout Then Return False
      If (MatchPenalty IsNot Nothing AndAlso Not MatchPenalty.Equals(otherEnergyConnector.MatchPenalty)) Then Return False
      If StreamId <> otherEnergyConnector.StreamId Then Return False

      'Comparing Properties
      If Not _AreaImproved = otherEnergyConnector.AreaImproved Then Return False
      If Not _WasAdded = otherEnergyConnector.WasAdded Then Return False
      If Not _WasModified = otherEnergyConnector.WasModified Then Return False

      Return MyBase.Equals(other)
    End Function

    ''' <summary>
    ''' XOR of the base hash with the members Equals compares, so equal connectors give equal codes.
    ''' Boolean hash codes are 1 for True and 0 for False, so each flag toggles bit 0: with only
    ''' FixColdTin and FixHotTin True, 1 Xor 1 leaves that bit as the base hash had it.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
      Dim thisHashCode As Integer
      thisHashCode = MyBase.GetHashCode
      If CrossPinch IsNot Nothing Then thisHashCode = thisHashCode Xor CrossPinch.GetHashCode
      If _Duty IsNot Nothing Then thisHashCode = thisHashCode Xor _Duty.GetHashCode
      thisHashCode = thisHashCode Xor FixColdTin.GetHashCode
      thisHashCode = thisHashCode Xor FixColdTout.GetHashCode
      thisHashCode = thisHashCode Xor FixHotTin.GetHashCode
      thisHashCode = thisHashCode Xor FixHotTout.GetHashCode
      If MatchPenalty IsNot Nothing Then thisHashCode = thisHashCode Xor MatchPenalty.GetHashCode
      thisHashCode = thisHashCode Xor StreamId.GetHashCode
      'Properties
      thisHashCode = thisHashCode Xor _AreaImproved.GetHashCode
      thisHashCode = thisHashCode Xor _WasAdded.GetHashCode
      thisHashCode = thisHashCode Xor _WasModified.GetHashCode
      Return thisHashCode
    End Function

    ''' <summary>
    ''' Expects the reader on the connector's start element, whose name is remembered, and walks the
    ''' following nodes, filling members by element name in any order. Unknown elements aren't
    ''' skipped whole; the walk steps into them node by node. Fields are set directly, so no change
    ''' notifications fire.
    ''' </summary>
    Public Overrides Sub ReadXml(ByVal reader As XmlReader)
      Dim startUnitName As String = reader.Name
      Dim readNextNode As Boolean = True
      Dim serializer As XmlSerializer

      ' Moves off the start element to its first child.
      reader.Read() 'Start reading subnodes
      While Not reader.EOF
        Select Case reader.NodeType
          Case XmlNodeType.Element
            Select Case reader.Name
              Case STR_STREAMCONNECTOR
                ' The base reader consumes its own subtree and leaves the reader on the next node,
                ' so the extra Read at the bottom of the loop is suppressed for this pass.
                MyBase.ReadXml(reader)
                readNextNode = False
              Case PROPERTY_CROSS_PINCH
                ' Steps from the wrapper element onto the serialized HeatLoad element, which
                ' Deserialize reads whole; the loop's later Reads carry the reader past the
                ' wrapper's end tag.
                reader.Read()
                serializer = New XmlSerializer(GetType(HeatLoad))
                _CrossPinch = CType(serializer.Deserialize(reader), HeatLoad)
                readNextNode = True
              Case PROPERTY_COMMENT
                reader.Read()
                ' The comment was written with a String serializer, so it is read back the same
                ' way from that serializer's own root element inside the wrapper.
                serializer = New XmlSerializer(GetType(String))
                Comment = CType(serializer.Deserialize(reader), String)
                readNextNode = True
              Case PROPERTY_DUTY
                reader.Read()
                serializer = New XmlSerializer(GetType(HeatLoad))
                _Duty = CType(serializer.Deserialize(reader), HeatLoad)
                readNextNode = True
              Case PROPERTY_FIXCOLDTIN
                ' An empty element has no text node, so the flag keeps its value. Otherwise the
                ' first Read reaches the text, TryParse stores it (False on unparseable text), and
                ' the second Read moves to the end tag.
                If Not reader.IsEmptyElement Then
                  reader.Read()
                  If reader.HasValue Then Boolean.TryParse(reader.Value, _FixColdTin)
                  reader.Read()
                End If
                readNextNode = True
              Case PROPERTY_FIXCOLDTOUT
                If Not reader.IsEmptyElement Then
                  reader.Read()
                  If reader.HasValue Then Boolean.TryParse(reader.Value, _FixColdTout)
                  reader.Read()
                End If
                readNextNode = True
              Case PROPERTY_FIXHOTTIN
                If Not reader.IsEmptyElement Then
                  reader.Read()
                  If reader.HasValue Then Boolean.TryParse(reader.Value, _FixHotTin)
                  reader.Read()
                End If
                readNextNode = True
              Case PROPERTY_FIXHOTTOUT
                If Not reader.IsEmptyElement Then
                  reader.Read()
                  If reader.HasValue Then Boolean.TryParse(reader.Value, _FixHotTout)
                  reader.Read()
                End If
                readNextNode = True
              Case PROPERTY_MATCHPENALTY
                reader.Read()
                serializer = New XmlSerializer(GetType(HeatLoad))
                _MatchPenalty = CType(serializer.Deserialize(reader), HeatLoad)
                readNextNode = True
              Case PROPERTY_STREAMID
                If Not reader.IsEmptyElement Then
                  reader.Read()
                  ' StreamId is a property passed ByRef, so Visual Basic writes the parsed Guid
                  ' back through the setter; unparseable text yields Guid.Empty.
                  If reader.HasValue Then Guid.TryParse(reader.Value, StreamId)
                  reader.Read()
                End If
                readNextNode = True
              Case PROPERTY_WAS_RETROFITTED
                If Not reader.IsEmptyElement Then
                  reader.Read()
                  ' WasRetrofitted is read-only, so the parsed value is discarded and the element
                  ' is only consumed; the flag follows from WasAdded and WasModified as read from
                  ' their own elements.
                  If reader.HasValue Then Boolean.TryParse(reader.Value, WasRetrofitted)
                  reader.Read()
                End If
                readNextNode = True
              Case PROPERTY_WAS_ADDED
                If Not reader.IsEmptyElement Then
                  reader.Read()
                  If reader.HasValue Then Boolean.TryParse(reader.Value, _WasAdded)
                  reader.Read()
                End If
                readNextNode = True
              Case PROPERTY_WAS_MODIFIED
                If Not reader.IsEmptyElement Then
                  reader.Read()
                  If reader.HasValue Then Boolean.TryParse(reader.Value, _WasModified)
                  reader.Read()
                End If
                readNextNode = True
              Case PROPERTY_AREA_IMPROVED
                If Not reader.IsEmptyElement Then
                  reader.Read()
                  If reader.HasValue Then Boolean.TryParse(reader.Value, _AreaImproved)
                  reader.Read()
                End If
                readNextNode = True
            End Select
          ' Text, whitespace, end tags and other node kinds are passed over by the Read below.
          Case Else ' Whitespace, Text, CDATA, Processing, Comment, XmlDeclaration, Document, DocumentType, DocumentFragment, EndElement, EndEntity, EntityReference, Entity, Attribute
        End Select

        If readNextNode Then reader.Read()
        ' Restores the default so only the pass right after the base reader skips the Read.
        If Not readNextNode Then readNextNode = True 'Reset variable to initial state
        ' This matches the end tag of the start element; reading once more leaves the reader on
        ' the node after this connector for the caller. Reaching end of file also ends the loop.
        If reader.Name = startUnitName Then
          reader.Read()
          Exit While
        End If
      End While
    End Sub

    ''' <summary>
    ''' Writes the wrapper, the base content, then each member as its own child element. Booleans go
    ''' out as True or False and the Guid in its default string form, which Boolean.TryParse and
    ''' Guid.TryParse in ReadXml read back.
    ''' </summary>
    Public Overrides Sub WriteXml(ByVal writer As XmlWriter)
      writer.WriteStartElement(PROPERTY_ENERGY_CONNECTOR)
      MyBase.WriteXml(writer)

      writer.WriteStartElement(PROPERTY_CROSS_PINCH)
      ' One HeatLoad serializer is reused for the three loads; each writes its own root element
      ' inside the wrapper, which is why ReadXml steps one node in before deserializing.
      Dim serializer As XmlSerializer = New XmlSerializer(GetType(HeatLoad))
      serializer.Serialize(writer, _CrossPinch)
      writer.WriteEndElement()

      writer.WriteStartElement(PROPERTY_DUTY)
      serializer.Serialize(writer, _Duty)
      writer.WriteEndElement()

      writer.WriteStartElement(PROPERTY_MATCHPENALTY)
      serializer.Serialize(writer, _MatchPenalty)
      writer.WriteEndElement()

      writer.WriteStartElement(PROPERTY_STREAMID)
      writer.WriteValue(StreamId.ToString)
      writer.WriteEndElement()

      writer.WriteStartElement(PROPERTY_WAS_ADDED)
      writer.WriteValue(_WasAdded.ToString)
      writer.WriteEndElement()

      writer.WriteStartElement(PROPERTY_WAS_MODIFIED)
      writer.WriteValue(_WasModified.ToString)
      writer.WriteEndElement()

      writer.WriteStartElement(PROPERTY_AREA_IMPROVED)
      writer.WriteValue(_AreaImproved.ToString)
      writer.WriteEndElement()

      writer.WriteStartElement(PROPERTY_FIXCOLDTIN)
      writer.WriteValue(_FixColdTin.ToString)
      writer.WriteEndElement()

      writer.WriteStartElement(PROPERTY_FIXCOLDTOUT)
      writer.WriteValue(_FixColdTout.ToString)
      writer.WriteEndElement()

      writer.WriteStartElement(PROPERTY_FIXHOTTIN)
      writer.WriteValue(_FixHotTin.ToString)
      writer.WriteEndElement()

      writer.WriteStartElement(PROPERTY_FIXHOTTOUT)
      writer.WriteValue(_FixHotTout.ToString)
      writer.WriteEndElement()

      ' Comment goes through a String serializer rather than WriteValue, matching how ReadXml
      ' deserializes it.
      serializer = New XmlSerializer(GetType(String))
      writer.WriteStartElement(PROPERTY_COMMENT)
      serializer.Serialize(writer, Comment)
      writer.WriteEndElement()

      writer.WriteEndElement()
    End Sub

    Public Overrides Function ToString() As String
      Return "EnergyConnector " & MyBase.ToString()
    End Function

    ''' <summary>
    ''' Clears the three retrofit flags directly, so WasRetrofitted becomes False but no change
    ''' notifications fire; the fixed-temperature flags and loads are left as they are.
    ''' </summary>
    Public Sub ResetToOriginalNetworkSettings() Implements IWasRetrofitted.ResetToOriginalNetworkSettings
      _WasAdded = False
      _WasModified = False
      _AreaImproved = False
    End Sub
#End Region

  End Class

End Namespace
