' RetrofitNetwork extends a design network with two values of its own: the id of an initial
' network and an existing annual utility cost. These values travel through cloning, equality,
' hashing and XML serialization alongside the base network state. The property setters raise
' change notifications only when a value actually changes. On reading, the Name element is handed
' to the base class, the two own elements are parsed by this class, and event handlers are
' attached once reading finishes. On writing, the base content is written first, followed by the
' two own elements.
#Region "Imports"

Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports GalviNor.Util

#End Region ' Imports

Namespace HeatExchange.PinchII.Model

    Public Class RetrofitNetwork
        Inherits ADesignNetwork
        Implements IXmlSerializable

#Region "Constants"
        ''' <summary>
        ''' Starts at Decimal.MaxValue, so a network whose cost was never set, copied or read
        ''' carries that value into Equals, the hash and the XML.
        ''' </summary>
        Private _ExistingAnnualUtilityCost As Decimal = Decimal.MaxValue
        Private _InitialNetworkId As Guid
        ''' <summary>
        ''' These names serve both as XML element names in ReadXml and WriteXml and as the names
        ''' passed to NotifyPropertyChanged.
        ''' </summary>
        Private PROPERTY_EXISTINGANNUALUTILITYCOST As String = "ExistingAnnualUtilityCost"
        Private Const PROPERTY_INITIALNETWORKID As String = "InitialNetworkId"
        Private Const PROPERTY_NAME As String = "Name"


#End Region 'Constants

#Region " Base "
        Public Sub New()
            MyBase.New()

        End Sub
        ''' <summary>
        ''' Only the id is set here; the cost keeps its Decimal.MaxValue default.
        ''' </summary>
        Public Sub New(initialNetworkId As Guid)
            MyBase.New()
            _InitialNetworkId = initialNetworkId
        End Sub
        ''' <summary>
        ''' Protected copy constructor used in Clone method.
        ''' </summary>
        ''' <param name="Copy"></param>
        ''' <remarks></remarks>
        Protected Sub New(Copy As RetrofitNetwork)
            ' The fields are assigned directly rather than through the setters, so copying raises
            ' no change notifications.
            MyBase.New(Copy)
            _ExistingAnnualUtilityCost = Copy.ExistingAnnualUtilityCost
            _InitialNetworkId = Copy.InitialNetworkId


        End Sub

        ''' <summary>
        ''' Copy constructor
        ''' </summary>
        ''' <param name="copy"></param>
        ''' <remarks></remarks>
        Public Sub New(copy As ADesignNetwork)
            ' Only base state is copied from a plain design network, so the id stays the default
            ' Guid, the cost stays Decimal.MaxValue, and the copy is unlocked.
            MyBase.New(copy)
            IsLocked = False

        End Sub
        ''' <summary>
        ''' Deep copy method.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Clone() As Object
            Return New RetrofitNetwork(Me)
        End Function

        ''' <summary>
        ''' Overrides parent equals method.
        ''' </summary>
        ''' <param name="other"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(other As Object) As Boolean
            Dim otherRetrofitNetwork = TryCast(other, RetrofitNetwork)
            If otherRetrofitNetwork Is Nothing Then Return False

            ' The own fields are compared before the base comparison, so a mismatch here returns
            ' False without calling MyBase.Equals.
            If Not (_ExistingAnnualUtilityCost = otherRetrofitNetwork.ExistingAnnualUtilityCost) Then Return False
            If Not (InitialNetworkId = otherRetrofitNetwork.InitialNetworkId) Then Return False
            Return MyBase.Equals(other)

        End Function

        ''' <summary>
        ''' Returns hash code based on properties value XOR'd with each over to create a new code.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetHashCode() As Integer
            ' The hash XORs the base hash with the hashes of the same two fields that Equals
            ' compares, so equal networks hash alike whenever the base class keeps that rule.
            Dim code As Integer = MyBase.GetHashCode()

            code = code Xor InitialNetworkId.GetHashCode()
            code = code Xor ExistingAnnualUtilityCost.GetHashCode()
            Return code

        End Function


#End Region 'Base
#Region "Properties"
        Public Property InitialNetworkId As Guid
            Get
                Return _InitialNetworkId
            End Get
            Set(value As Guid)
                ' Assigning the current value returns early, so no notification fires.
                If value = _InitialNetworkId Then Exit Property
                _InitialNetworkId = value
                NotifyPropertyChanged(PROPERTY_INITIALNETWORKID)
            End Set
        End Property
        Public Property ExistingAnnualUtilityCost As Decimal
            Get
                Return _ExistingAnnualUtilityCost

            End Get
            Set(value As Decimal)
                If value = _ExistingAnnualUtilityCost Then Exit Property
                _ExistingAnnualUtilityCost = value
                NotifyPropertyChanged(PROPERTY_EXISTINGANNUALUTILITYCOST)
            End Set

        End Property


#End Region 'Properties

#Region " Interface Methods "
        Private Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
            Return Nothing
        End Function
        Protected Overloads Sub ReadXml(reader As XmlReader)
            ' State object.
            Dim numberOfProperties As Integer = 0
            Dim rootElementName As String = ""
            Dim readNextAfterSwitch As Boolean = False
            ' Story until end of element found.
            If reader.Name.Equals(GetType(RetrofitNetwork).Name) Then
                rootElementName = reader.Name
                reader.Read()
            End If

            Do Until reader.EOF '___Loop through the XML.
                Dim nodeType As XmlNodeType = reader.NodeType

                Select Case nodeType
                    Case XmlNodeType.Element
                        Select Case reader.Name

                            Case PROPERTY_NAME
                                ' The base reader consumes the Name content and positions the
                                ' reader itself, so no extra Read is wanted after this case.
                                MyBase.ReadXml(reader, GetType(RetrofitNetwork).Name)
                                readNextAfterSwitch = False
                            Case PROPERTY_INITIALNETWORKID
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then
                                        ' If the text cannot be parsed, TryParse writes the
                                        ' default Guid into the field.
                                        Guid.TryParse(reader.Value, _InitialNetworkId)
                                    End If
                                    reader.Read()
                                End If
                                numberOfProperties += 1
                                readNextAfterSwitch = True
                            Case PROPERTY_EXISTINGANNUALUTILITYCOST
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then
                                        ' If the text cannot be parsed, TryParse writes 0 into the
                                        ' field, so for example "abc" replaces Decimal.MaxValue
                                        ' with 0.
                                        Decimal.TryParse(reader.Value, _ExistingAnnualUtilityCost)
                                    End If
                                    reader.Read()
                                End If
                                numberOfProperties += 1
                                readNextAfterSwitch = True

                            ' Any other element name stops reading and leaves the reader on that
                            ' element.
                            Case Else
                                Exit Do
                        End Select
                End Select

                If readNextAfterSwitch Then reader.Read() '__Read here because if first node in reader after element is a new line the reader is not read through.

                ' Once both own elements have been seen, the root end tag is consumed if the
                ' reader sits on it, and the loop ends.
                If numberOfProperties = 2 Then
                    If Not IsNullOrEmptyString(rootElementName) And reader.Name.Equals(rootElementName) Then
                        reader.Read()
                    End If
                    Exit Do
                Else
                    ' Once set, this flag makes later passes over non-element nodes such as
                    ' whitespace advance the reader with one Read each.
                    If Not readNextAfterSwitch Then readNextAfterSwitch = True
                End If
                'these properties are not required for attribute existance for serialization. However data loss occur if any added propeties are extracted without a test for existance of new file version.
                'Exit if no more data, security for invalid file version.
                If Not IsNullOrEmptyString(rootElementName) And reader.Name.Equals(rootElementName) Then
                    reader.Read()
                    Exit Do
                End If
            Loop
            ' Handlers are attached only after all fields have been loaded.
            AddEventHandlers()

        End Sub

        ''' <summary>
        ''' The explicit interface member forwards to the protected overload so that derived classes
        ''' can reach the same logic.
        ''' </summary>
        Private Sub IXmlSerializable_ReadXml(reader As XmlReader) Implements IXmlSerializable.ReadXml
            ReadXml(reader)
        End Sub
        Protected Overloads Sub WriteXml(writer As XmlWriter)
            ' Base content is written first, so the Name element comes before the two own
            ' elements, which ReadXml hands back to the base reader.
            MyBase.WriteXml(writer)
            ' Serialize properties.
            '_____ Properties

            writer.WriteStartElement(PROPERTY_INITIALNETWORKID)
            writer.WriteValue(_InitialNetworkId.ToString())
            writer.WriteEndElement()
            writer.WriteStartElement(PROPERTY_EXISTINGANNUALUTILITYCOST)
            writer.WriteValue(_ExistingAnnualUtilityCost.ToString())
            writer.WriteEndElement()
        End Sub
        Private Sub IXmlSerializable_WriteXml(writer As XmlWriter) Implements IXmlSerializable.WriteXml
            WriteXml(writer)
        End Sub
#End Region
    End Class
End Namespace
