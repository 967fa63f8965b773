' Models a pinch-analysis stream link. On top of its PinchStream base, it adds the connector ids
' it runs between, its group, its split ratios, its trunk, branch or bypass role and two retrofit
' flags. Every setter that stores a value skips unchanged input and otherwise raises
' NotifyPropertyChanged with a name from the constants region, while ReadXml writes straight into
' the fields and raises nothing. Clone, the copy constructor and CopyObjectProperties carry the
' same eight own values before deferring to the base, and Equals compares all of them plus the
' base values. WriteXml emits the base content and then one element per own value, and ReadXml
' dispatches on element names, so their order is free.
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Used to modellize the stream in its current form
    ''' </summary>
    Public Class Stream
        Inherits PinchStream
        Implements INetworkItem, IGraphLink, IStreamGroupItem, IXmlSerializable, IWasRetrofitted


#Region "Constants"

        ''' <summary>
        ''' These strings serve as both the XML element names read and written below and the names
        ''' passed to NotifyPropertyChanged, so renaming one changes the stored format and what
        ''' listeners receive. From and To notify as "FromConnector" and "ToConnector", not by their
        ''' property names.
        ''' </summary>
        Private Const PROPERTY_ABSOLUTE_SPLIT_RATIO As String = "AbsoluteSplitRatio"
        Private Const PROPERTY_FROM_CONNECTOR As String = "FromConnector"
        Private Const PROPERTY_RELATIVE_SPLIT_RATIO As String = "RelativeSplitRatio"
        Private Const PROPERTY_STREAM_GROUPID As String = "StreamGroupId"
        Private Const PROPERTY_TO_CONNECTOR As String = "ToConnector"
        Private Const PROPERTY_TRUNK_BRANCH_OR_BYPASS As String = "TrunkBranchOrBypass"
        Private Const PROPERTY_WAS_ADDED As String = "WasAdded"
        Private Const PROPERTY_WAS_MODIFIED As String = "WasModified"
        Private Const PROPERTY_WAS_RETROFITTED As String = "WasRetrofitted"

#End Region

#Region "Fields"
        ''' <summary>
        ''' Backing state for the properties below; ReadXml, ResetToOriginalNetworkSettings and the
        ''' copy constructor's flag copy write these fields directly, bypassing the setters and
        ''' their notifications.
        ''' </summary>
        Private _AbsoluteSplitRatio As Decimal
        Private _FromConnector As Guid
        ''' <summary>
        ''' Re-entry flag read and toggled only by HandlePropertyChanged.
        ''' </summary>
        Private _IsUpdating As Boolean = False
        Private _RelativeSplitRatio As Decimal
        Private _StreamGroupId As Guid
        Private _ToConnector As Guid
        Private _TrunkBranchOrBypass As TrunkBranchOrBypass
        Private _WasAdded As Boolean
        Private _WasModified As Boolean

#End Region

#Region "Properties"

        ''' <summary>
        ''' The absolute value of the split in Watt
        ''' </summary>
        Public Property AbsoluteSplitRatio As Decimal
            Get
                Return _AbsoluteSplitRatio
            End Get
            Set(ByVal value As Decimal)
                ' An equal value returns early so no change notification is raised; the other
                ' storing setters in this class follow the same pattern.
                If _AbsoluteSplitRatio = value Then
                    Return
                End If
                _AbsoluteSplitRatio = value

                NotifyPropertyChanged(PROPERTY_ABSOLUTE_SPLIT_RATIO)
            End Set
        End Property

        ''' <summary>
        ''' Always reports False and the setter discards its value, so AreaImproved takes no part in
        ''' WasRetrofitted, Equals or the XML.
        ''' </summary>
        Public Property AreaImproved As Boolean Implements IWasRetrofitted.AreaImproved
            Get
                Return False
            End Get
            Set(value As Boolean)
            End Set
        End Property

        Public Property From As Guid Implements IGraphLink.From
            Get
                Return _FromConnector
            End Get
            Set(ByVal value As Guid)
                If value = _FromConnector Then
                    Return
                End If
                _FromConnector = value

                NotifyPropertyChanged(PROPERTY_FROM_CONNECTOR)
            End Set
        End Property

        ''' <summary>
        ''' The relative value of the split between 0 and 1 in Watt
        ''' </summary>
        Public Property RelativeSplitRatio As Decimal
            Get
                Return _RelativeSplitRatio
            End Get
            Set(ByVal value As Decimal)
                If _RelativeSplitRatio = value Then
                    Return
                End If
                _RelativeSplitRatio = value

                NotifyPropertyChanged(PROPERTY_RELATIVE_SPLIT_RATIO)
            End Set
        End Property

        Public Property StreamGroupId As Guid Implements IStreamGroupItem.StreamGroupId
            Get
                Return _StreamGroupId
            End Get

            Set(ByVal value As Guid)
                If value = _StreamGroupId Then
                    Return
                End If
                _StreamGroupId = value

                NotifyPropertyChanged(PROPERTY_STREAM_GROUPID)
            End Set
        End Property

        ''' <summary>
        ''' Bracketed because To is a Visual Basic keyword.
        ''' </summary>
        Public Property [To] As Guid Implements IGraphLink.To
            Get
                Return _ToConnector
            End Get

            Set(ByVal value As Guid)
                If value = _ToConnector Then
                    Return
                End If
                _ToConnector = value

                NotifyPropertyChanged(PROPERTY_TO_CONNECTOR)
            End Set
        End Property

        Public Property TrunkBranchOrBypass As TrunkBranchOrBypass
            Get
                Return _TrunkBranchOrBypass
            End Get
            Set(ByVal value As TrunkBranchOrBypass)
                If value = _TrunkBranchOrBypass Then
                    Return
                End If
                _TrunkBranchOrBypass = value

                NotifyPropertyChanged(PROPERTY_TRUNK_BRANCH_OR_BYPASS)
            End Set
        End Property

        Public Property WasAdded As Boolean Implements IWasRetrofitted.WasAdded
            Get
                Return _WasAdded
            End Get
            Set(value As Boolean)
                If value = _WasAdded Then
                    Return
                End If
                _WasAdded = value

                NotifyPropertyChanged(PROPERTY_WAS_ADDED)
            End Set
        End Property

        Public Property WasModified As Boolean Implements IWasRetrofitted.WasModified
            Get
                Return _WasModified
            End Get
            Set(value As Boolean)
                If value = _WasModified Then
                    Return
                End If
                _WasModified = value

                NotifyPropertyChanged(PROPERTY_WAS_MODIFIED)
            End Set
        End Property

        Public ReadOnly Property WasRetrofitted As Boolean Implements IWasRetrofitted.WasRetrofitted
            Get
                ' Derived on each read rather than stored, e.g. WasAdded True with WasModified
                ' False gives True; it has no field and no notification under its own name.
                Return WasAdded Or WasModified
            End Get
        End Property
#End Region


#Region "Constructors/destructors"

        Public Sub New()
            MyBase.New()

            ' Both split ratios start at Decimal.MaxValue rather than zero, and Equals compares
            ' them exactly, so a fresh stream is unequal to one whose ratios hold real values.
            _RelativeSplitRatio = Decimal.MaxValue
            _AbsoluteSplitRatio = Decimal.MaxValue
            _FromConnector = Guid.Empty
            _ToConnector = Guid.Empty

            InitialTemperature = Temperature.Null
            FinalTemperature = Temperature.Null

            _StreamGroupId = Guid.Empty
            _TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk
            _WasAdded = False
            _WasModified = False

            ' The handler is hooked only after every default is in place.
            AddEventHandlers()
        End Sub

        Public Sub New(groupId As Guid)
            ' Me.New already applies every default and hooks the handler; the group id then goes
            ' straight into the field with no notification, and the second AddEventHandlers call
            ' still leaves one subscription because it removes before adding.
            Me.New()
            _StreamGroupId = groupId
            AddEventHandlers()
        End Sub

        Public Sub New(copy As Stream)
            ' The base copy runs first, then own values go through the setters, so each one
            ' differing from the unset field raises a notification; the two retrofit flags are
            ' copied into their fields silently.
            MyBase.New(copy)
            AbsoluteSplitRatio = copy.AbsoluteSplitRatio
            RelativeSplitRatio = copy.RelativeSplitRatio
            StreamGroupId = copy.StreamGroupId
            From = copy.From
            [To] = copy.To

            Me.TrunkBranchOrBypass = copy.TrunkBranchOrBypass
            _WasAdded = copy.WasAdded
            _WasModified = copy.WasModified

            AddEventHandlers()
        End Sub

        Private Sub AddEventHandlers()
            ' Removing first means repeated calls never attach HandlePropertyChanged twice;
            ' RemoveHandler for a handler not yet attached does nothing.
            RemoveEventHandlers()
            AddHandler PropertyChanged, AddressOf HandlePropertyChanged
        End Sub

#End Region

#Region "Methods"

        Public Overrides Function Clone() _
            As Object
            ' A full copy made through the copy constructor, returned as Object.
            Return New Stream(Me)
        End Function

        Public Overrides Function CopyObjectProperties(otherObject As Object) As Boolean

            ' A non-Stream argument, Nothing included, returns False before any property is
            ' touched.
            Dim objStream As Stream = TryCast(otherObject, Stream)

            If objStream Is Nothing Then
                Return False
            End If

            ' Going through the setters means only values that actually differ raise
            ' notifications; the final result is whatever the base copy reports.
            AbsoluteSplitRatio = objStream.AbsoluteSplitRatio
            RelativeSplitRatio = objStream.RelativeSplitRatio
            From = objStream.From
            [To] = objStream.To
            StreamGroupId = objStream.StreamGroupId
            Me.TrunkBranchOrBypass = objStream.TrunkBranchOrBypass
            WasAdded = objStream.WasAdded
            WasModified = objStream.WasModified

            Return MyBase.CopyObjectProperties(objStream)
        End Function

        Public Overrides Function Equals(other As Object) As Boolean
            ' TypeOf also accepts subclasses of Stream, and Nothing fails the test, so
            ' Equals(Nothing) is False.
            If Not (TypeOf (other) Is Stream) Then
                Return False
            End If

            Dim objStream As Stream = CType(other, Stream)
            ' Split ratios compare as exact Decimals, ignoring scale: 0.5 equals 0.50, but 0.5
            ' differs from 0.5000001.
            If Not AbsoluteSplitRatio = objStream.AbsoluteSplitRatio Then
                Return False
            End If
            If Not RelativeSplitRatio = objStream.RelativeSplitRatio Then
                Return False
            End If
            ' From and To must match exactly, an empty connector included.
            If Not From.Equals(objStream.From) Then
                Return False
            End If
            If Not [To].Equals(objStream.To) Then
                Return False
            End If
            If Not StreamGroupId.Equals(objStream.StreamGroupId) Then
                Return False
            End If

            If Not TrunkBranchOrBypass = objStream.TrunkBranchOrBypass Then
                Return False
            End If
            If Not _WasAdded = objStream.WasAdded Then
                Return False
            End If
            If Not _WasModified = objStream.WasModified Then
                Return False
            End If

            ' Only after every own value matches does the base compare the inherited values, given
            ' the original argument.
            Return MyBase.Equals(other)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Starts from the base hash and mixes in the own values, so it changes when any of
            ' them changes; a Stream must not be altered while it is a key in a hashed collection.
            ' AbsoluteSplitRatio is not mixed in, so streams differing only in it share a hash
            ' while Equals still tells them apart.
            Dim hashCode As Integer = MyBase.GetHashCode()

            hashCode = hashCode Xor StreamGroupId.GetHashCode()
            hashCode = hashCode Xor RelativeSplitRatio.GetHashCode()

            ' Empty connectors are left out of the hash.
            If Not From.Equals(Guid.Empty) Then
                hashCode = hashCode Xor From.GetHashCode()
            End If

            If Not [To].Equals(Guid.Empty) Then
                hashCode = hashCode Xor [To].GetHashCode()
            End If

            hashCode = hashCode Xor TrunkBranchOrBypass.GetHashCode()

            ' Boolean.GetHashCode gives 1 for True and 0 for False, and these are added rather
            ' than XORed: both flags True raise the hash by 2, and one True flag gives the same
            ' hash whichever flag it is.
            hashCode += _WasAdded.GetHashCode()
            hashCode += _WasModified.GetHashCode()

            Return hashCode
        End Function

        Private Sub RemoveEventHandlers()
            RemoveHandler PropertyChanged, AddressOf HandlePropertyChanged
        End Sub

        Public Overrides Function ToString() _
            As String
            ' Temperatures are shown in Celsius, e.g. a stream named H1 running from 150 to 60
            ' with duty 200 prints "H1 - 150°C to 60°C duty : 200", the duty appearing as its own
            ' ToString text.
            Return String.Format("{0} - {1}°C to {2}°C duty : {3}", Name, InitialTemperature.Value(Temperature.Unit.Celsius), FinalTemperature.Value(Temperature.Unit.Celsius), Duty)
        End Function


        ''' <summary>
        ''' Get scheme.
        ''' Obligatory to implement IXmlSerializable
        ''' </summary>
        ''' <returns>XmlSchema</returns>
        Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
            ' No schema is supplied; the element names used by WriteXml and ReadXml alone define
            ' the format.
            Return Nothing
        End Function

        ''' <summary>
        ''' Overrided to implement deserialization
        ''' </summary>
        ''' <param name="reader">The reader</param>
        Public Overrides Sub ReadXml(reader As XmlReader) Implements IXmlSerializable.ReadXml

            Dim nameObject As String = ""

            ' When positioned on a Stream wrapper, its name becomes the stop marker and the reader
            ' steps inside; the loop later ends by reading past the node carrying that name.
            If reader.Name.Equals(GetType(Stream).Name) Then
                nameObject = reader.Name
                reader.Read()
            End If

            ' True means the branch left the reader on its element's last node, so one more Read
            ' is needed. The base reader advances by itself, so after it the flag is False and
            ' that extra Read is skipped for one turn.
            Dim blnAlreadyReadXML As Boolean = True

            While Not reader.EOF

                Select Case reader.NodeType
                    Case XmlNodeType.Element

                        Select Case reader.Name

                            Case PROPERTY_PINCH_STREAM
                                ' The nested base element is handed in full to the PinchStream
                                ' reader.
                                MyBase.ReadXml(reader)
                                blnAlreadyReadXML = False
                            Case PROPERTY_ABSOLUTE_SPLIT_RATIO
                                ' For a non-empty element, the first Read reaches its text, the
                                ' second reaches its end tag, and the Read after the Select moves
                                ' past it. For an empty element such as <AbsoluteSplitRatio/>,
                                ' only that last Read runs and the field keeps its prior value.
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    ' Parsed with the invariant culture to match WriteValue's
                                    ' culture-independent output, so "1234.5" reads as 1234.5 in
                                    ' any locale. Unparsable text sets the field to 0, since
                                    ' TryParse stores its default on failure.
                                    If reader.HasValue Then Decimal.TryParse(reader.Value, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, _AbsoluteSplitRatio)
                                    reader.Read()
                                End If
                                blnAlreadyReadXML = True
                            Case PROPERTY_FROM_CONNECTOR
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    ' Reads back the Guid text written by ToString in WriteXml; an
                                    ' unparsable id sets the connector to Guid.Empty.
                                    If reader.HasValue Then Guid.TryParse(reader.Value, _FromConnector)
                                    reader.Read()
                                End If
                                blnAlreadyReadXML = True
                            Case PROPERTY_RELATIVE_SPLIT_RATIO
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then Decimal.TryParse(reader.Value, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, _RelativeSplitRatio)
                                    reader.Read()
                                End If
                                blnAlreadyReadXML = True
                            Case PROPERTY_STREAM_GROUPID
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then Guid.TryParse(reader.Value, _StreamGroupId)
                                    reader.Read()
                                End If
                                blnAlreadyReadXML = True
                            Case PROPERTY_TO_CONNECTOR
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then Guid.TryParse(reader.Value, _ToConnector)
                                    reader.Read()
                                End If
                                blnAlreadyReadXML = True
                            Case PROPERTY_TRUNK_BRANCH_OR_BYPASS
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    ' Matched by enum member name, the form WriteXml stores; an
                                    ' unknown name leaves the enum's default value.
                                    If reader.HasValue Then [Enum].TryParse(Of TrunkBranchOrBypass)(reader.Value, _TrunkBranchOrBypass)
                                    reader.Read()
                                End If
                                blnAlreadyReadXML = True
                            Case PROPERTY_WAS_ADDED
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    ' Boolean.TryParse accepts "True" and "False" in any case,
                                    ' matching what ToString writes; any other text gives False.
                                    If reader.HasValue Then Boolean.TryParse(reader.Value, _WasAdded)
                                    reader.Read()
                                End If
                                blnAlreadyReadXML = True
                            Case PROPERTY_WAS_MODIFIED
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then Boolean.TryParse(reader.Value, _WasModified)
                                    reader.Read()
                                End If
                                blnAlreadyReadXML = True
                        End Select

                End Select

                If blnAlreadyReadXML Then reader.Read()
                ' Restores the default so the next element gets its trailing Read unless it is the
                ' base element again.
                If Not blnAlreadyReadXML Then blnAlreadyReadXML = True

                ' Reaching the node that carries the remembered wrapper name consumes it and
                ' returns with the reader on the following node.
                If reader.Name = nameObject Then
                    reader.Read()
                    Return
                End If
            End While
        End Sub

        ''' <summary>
        ''' Overrided to implement serialization
        ''' </summary>
        ''' <param name="writer">The writer</param>
        Public Overrides Sub WriteXml(writer As XmlWriter) Implements IXmlSerializable.WriteXml
            ' Base content comes first, then one element per own value in a fixed order; ReadXml
            ' matches by name, so reordering these stays readable.
            MyBase.WriteXml(writer)

            writer.WriteStartElement(PROPERTY_ABSOLUTE_SPLIT_RATIO)
            ' WriteValue on a Decimal writes culture-independent text, the form ReadXml parses
            ' with the invariant culture, so the Decimal.MaxValue default round-trips unchanged.
            writer.WriteValue(_AbsoluteSplitRatio)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_FROM_CONNECTOR)
            writer.WriteValue(_FromConnector.ToString)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_RELATIVE_SPLIT_RATIO)
            writer.WriteValue(_RelativeSplitRatio)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_STREAM_GROUPID)
            writer.WriteValue(_StreamGroupId.ToString)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_TO_CONNECTOR)
            writer.WriteValue(_ToConnector.ToString)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_TRUNK_BRANCH_OR_BYPASS)
            ' Stored by enum member name, not by number, to match the Enum.TryParse in ReadXml.
            writer.WriteValue(_TrunkBranchOrBypass.ToString)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_WAS_ADDED)
            writer.WriteValue(_WasAdded.ToString)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_WAS_MODIFIED)
            writer.WriteValue(_WasModified.ToString)
            writer.WriteEndElement()
        End Sub

        Public Sub ResetToOriginalNetworkSettings() Implements IWasRetrofitted.ResetToOriginalNetworkSettings
            ' Clears both flags directly in the fields, so WasRetrofitted turns False without any
            ' change notification.
            _WasAdded = False
            _WasModified = False
        End Sub

        Private Sub HandlePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            If _IsUpdating Then
                Exit Sub
            End If
            _IsUpdating = True
            _IsUpdating = False
        End Sub

#End Region


    End Class
End Namespace
