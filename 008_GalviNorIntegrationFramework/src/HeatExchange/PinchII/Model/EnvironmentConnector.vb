Imports System.Xml
Imports GalviNor.Units
Imports GalviNor.Util
Imports System.Xml.Serialization


Namespace HeatExchange.PinchII.Model
''' <summary>
''' Exchanger between process stream and an environment. An environment exchanger does not
''' have a thermal transfer coeficient (always considered constant if existent).
''' </summary>
''' <remarks></remarks>
Public Class EnvironmentConnector
    Inherits StreamConnector

    Implements IUnit
    Implements IStreamLabelConnector

#Region "Constants"
    Private Const PROPERTY_AREA_IMPROVED As String = "AreaImproved"
    Private Const PROPERTY_COMMENT As String = "Comment"

    Private Const PROPERTY_ENVIRONMENTCONNECTOR As String = "EnvironmentConnector"
    Private Const PROPERTY_CROSSPINCH As String = "CrossPinch"
    Private Const PROPERTY_DUTY As String = "Duty"
    Private Const PROPERTY_MATCH_PENALTY As String = "MatchPenalty"

    Private Const PROPERTY_STREAMID As String = "StreamId"
    Private Const PROPERTY_WAS_ADDED As String = "WasAdded"
    Private Const PROPERTY_WAS_MODIFIED As String = "WasModified"
    Private Const PROPERTY_WAS_RETROFITTED As String = "WasRetrofitted"

#End Region

#Region "Properties"


    ''' <summary>
    ''' Gets or sets if the area was improved by integration
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AreaImproved() As Boolean Implements IUnit.AreaImproved
        Get
            Return _AreaImproved
        End Get
        Set(ByVal Value As Boolean)
            ' Setting an equal value does nothing, so PropertyChanged fires only on a real change.
            If _AreaImproved <> Value Then
                _AreaImproved = Value
                NotifyPropertyChanged(PROPERTY_AREA_IMPROVED)
            End If

        End Set
    End Property
    Private _AreaImproved As Boolean = False


    ''' <summary>
    ''' Gets or sets  user comment for this Environment exchanger
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Comment As String = String.Empty Implements IUnit.Comment


    ''' <summary>
    ''' Gets or sets - Cross pinch heat load
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CrossPinch() As HeatLoad Implements IUnit.CrossPinch
        Get
            Return _CrossPinch
        End Get
        Set(ByVal value As HeatLoad)
            ' Nothing is stored as HeatLoad.Null, so this setter never leaves the field as
            ' Nothing.
            If value Is Nothing Then value = HeatLoad.Null

            If Not value.Equals(_CrossPinch) Then
                ' A clone is stored rather than the caller's instance.
                _CrossPinch = CType(value.Clone(), HeatLoad)

            End If
        End Set
    End Property
    Private _CrossPinch As HeatLoad = HeatLoad.Null

    ''' <summary>
    ''' Gets or sets Heat load transferred across the environmental side of the exchanger
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Duty() As HeatLoad Implements IUnit.Duty
        Get
            Return _Duty
        End Get
        Set(ByVal Value As HeatLoad)
            If Value Is Nothing Then Value = HeatLoad.Null
            If Not Value.Equals(_Duty) Then
                ' A clone is stored, and PropertyChanged fires only when the value differs.
                _Duty = CType(Value.Clone(), HeatLoad)
                NotifyPropertyChanged(PROPERTY_DUTY)
            End If

        End Set
    End Property
    Private _Duty As HeatLoad = HeatLoad.Null


    ''' <summary>
    ''' Gets the flag to indicate Tin of the cold side of the environment exchanger
    ''' can be modified... is always false, the temperture of the environment is fix
    ''' Setting this property is not supported
    ''' </summary>
    ''' <value></value>
    ''' <returns>always false as the Tin of this environment exchanger can not be fixed</returns>
    ''' <remarks></remarks>
    Private Property FixColdTin() As Boolean Implements IUnit.FixColdTin
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Throw New NotSupportedException()
        End Set
    End Property

    ''' <summary>
    ''' Gets the flag to indicate the measured Tout of the cold side of the environment exchanger
    ''' can be modified. Always false, the temperture of the environment is fix
    ''' Setting this property is not supported
    ''' </summary>
    ''' <value></value>
    ''' <returns>always false the Tout of this environment exchanger is always fixed</returns>
    ''' <remarks></remarks>
    Private Property FixColdTout() As Boolean Implements IUnit.FixColdTout
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Throw New NotSupportedException()
        End Set
    End Property

    ''' <summary>
    ''' Gets the flag to indicate Tin of the hot side of the environment exchanger
    ''' can be modified.. is always false as the temperature of the Environment is fix
    ''' Setting this property is not supported
    ''' </summary>
    ''' <value></value>
    ''' <returns>always false the Tin of this environment exchanger is always fixed</returns>
    ''' <remarks></remarks>
    Private Property FixHotTin() As Boolean Implements IUnit.FixHotTin
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Throw New NotSupportedException()
        End Set
    End Property

    ''' <summary>
    ''' Gets the flag to indicate Tout of the hot side of the environment exchanger
    ''' can be modified... is always false as the temperture of the environment is fix
    ''' Setting this property is not supported
    ''' </summary>
    ''' <value></value>
    ''' <returns>always false the tout of this environement exchanger is always fixed</returns>
    ''' <remarks></remarks>
    Private Property FixHotTout() As Boolean Implements IUnit.FixHotTout
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Throw New NotSupportedException()
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets - MatchPenalty term
    ''' </summary>
    ''' <value></value>
    ''' <returns>the heat load transferred across the MatchPenalty</returns>
    ''' <remarks></remarks>
    Public Property MatchPenalty() As HeatLoad Implements IUnit.MatchPenalty
        Get
            Return _MatchPenalty
        End Get
        Set(ByVal Value As HeatLoad)
            If Value Is Nothing Then Value = HeatLoad.Null
            If Not Value.Equals(_MatchPenalty) Then
                ' The given instance itself is stored, unlike Duty and CrossPinch, which store
                ' clones.
                _MatchPenalty = Value
            End If

        End Set
    End Property
    Private _MatchPenalty As HeatLoad = HeatLoad.Null

    ''' <summary>
    ''' Gets or sets XYData.Id of the stream on this side of the exchanger if
    ''' not defined by closest environment exchanger
    ''' </summary>
    ''' <value></value>
    ''' <returns>Id of the stream on this side of the exchanger</returns>
    ''' <remarks></remarks>
    Public Property StreamId() As Guid Implements IStreamLabelConnector.StreamId
        Get
            Return _StreamId
        End Get
        Set(ByVal Value As Guid)
            _StreamId = Value
        End Set
    End Property
    Private _StreamId As Guid = Guid.Empty


    ''' <summary>
    ''' Gets the Unit Type
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UnitType As UnitType Implements IUnit.UnitType
        Get
            Return PinchII.Model.UnitType.Environment
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets if /was added from the original network after integration
    ''' to improve area
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WasAdded As Boolean Implements IUnit.WasAdded
        Get
            Return _WasAdded
        End Get
        Set(ByVal value As Boolean)
            If _WasAdded = value Then Return

            _WasAdded = value
            NotifyPropertyChanged(PROPERTY_WAS_ADDED)
        End Set
    End Property
    Private _WasAdded As Boolean = False

    ''' <summary>
    ''' Gets or sets if Tin and or Tout was/were modified in a retrofit cycle
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WasModified() As Boolean Implements IUnit.WasModified
        Get
            Return _WasModified
        End Get
        Set(ByVal value As Boolean)
            If value = _WasModified Then Return


            _WasModified = value
            NotifyPropertyChanged(PROPERTY_WAS_MODIFIED)
        End Set
    End Property
    Private _WasModified As Boolean = False

    ''' <summary>
    ''' Gets or sets if the exchanger needs to be added / was added or deleted
    ''' AreaImproved after integration
    ''' The exchager was Area modified after integration
    ''' The exchages could not be moved to it's original match
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property WasRetrofitted As Boolean Implements IUnit.WasRetrofitted
        Get
            ' AreaImproved does not count here, so an exchanger whose only flag is AreaImproved
            ' reports False.
            Return (WasAdded Or WasModified)
        End Get
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Implicit constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal copy As EnvironmentConnector)
        MyBase.New(copy)

        ' Fields are set directly, so no PropertyChanged is raised while copying.
        _AreaImproved = copy.AreaImproved
        Comment = copy.Comment

        ' Each HeatLoad is cloned so the new connector shares none with the source.
        _CrossPinch = CType(copy.CrossPinch.Clone, HeatLoad)
        _Duty = CType(copy.Duty.Clone, HeatLoad)
        _MatchPenalty = CType(copy.MatchPenalty.Clone, HeatLoad)
        _StreamId = copy.StreamId

        _WasAdded = copy.WasAdded
        _WasModified = copy.WasModified

    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Clone
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Clone() As Object
        Return New EnvironmentConnector(Me)
    End Function

    ''' <summary>
    ''' Copy the porperties of anothe source exchanger into this current instance
    ''' </summary>
    ''' <param name="otherObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function CopyObjectProperties(ByVal otherObject As Object) As Boolean
        Dim otherEnv As EnvironmentConnector = TryCast(otherObject, EnvironmentConnector)

        If otherEnv Is Nothing Then Return False

        ' Values go through the setters, so PropertyChanged fires for each one that changes.
        AreaImproved = otherEnv.AreaImproved
        CrossPinch = otherEnv.CrossPinch
        Duty = CType(otherEnv.Duty.Clone, HeatLoad)

        MatchPenalty = otherEnv.MatchPenalty
        StreamId = otherEnv.StreamId

        WasAdded = otherEnv.WasAdded
        WasModified = otherEnv.WasModified

        ' The base properties are copied last, so the values above are already changed when the
        ' base returns.
        Return MyBase.CopyObjectProperties(CType(otherEnv, StreamConnector))
    End Function

    ''' <summary>
    ''' Equals
    ''' </summary>
    ''' <param name="other"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Equals(other As Object) As Boolean
        Dim otherObj As EnvironmentConnector = TryCast(other, EnvironmentConnector)
        If otherObj Is Nothing Then Return False

        ' Comment is neither compared here nor part of the hash.
        If Not CrossPinch Is Nothing AndAlso Not CrossPinch.Equals(otherObj.CrossPinch) Then Return False

        If Not _Duty Is Nothing AndAlso Not _Duty.Equals(otherObj.Duty) Then Return False
        If Not MatchPenalty Is Nothing AndAlso Not MatchPenalty.Equals(otherObj.MatchPenalty) Then Return False
        If StreamId <> otherObj.StreamId Then Return False

        If _AreaImproved <> otherObj.AreaImproved Then Return False
        If _WasAdded <> otherObj.WasAdded Then Return False
        If _WasModified <> otherObj.WasModified Then Return False

        Return MyBase.Equals(other)
    End Function

    ''' <summary>
    ''' HashCode
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetHashCode() As Integer
        ' The hash uses the same fields that Equals compares.
        Dim hash As Integer = MyBase.GetHashCode()

        If Not CrossPinch Is Nothing Then hash = hash Xor CrossPinch.GetHashCode
        If Not _Duty Is Nothing Then hash = hash Xor _Duty.GetHashCode
        If Not MatchPenalty Is Nothing Then hash = hash Xor MatchPenalty.GetHashCode
        hash = hash Xor StreamId.GetHashCode

        hash = hash Xor _AreaImproved.GetHashCode
        hash = hash Xor _WasAdded.GetHashCode
        hash = hash Xor _WasModified.GetHashCode

        Return hash
    End Function

#Region "XML Methods"

    Public Overrides Sub ReadXml(ByVal reader As XmlReader)
        Dim projectXmlSerializer As XmlSerializer

        ' The start tag name marks where reading stops, so on entry the reader must be on this
        ' element's start tag.
        Dim StartTagName As String = reader.Name
        Dim readNext As Boolean = True

        ' Moves past the start tag to the first child node.
        reader.Read()

        ' If the reader is at the end of the file do nothing
        Do While Not reader.EOF
            Select Case reader.NodeType
                Case XmlNodeType.Element

                    Select Case reader.Name
                        Case STR_STREAMCONNECTOR

                            ' readNext is cleared so the loop does not call Read again right after
                            ' the base class has read its part.
                            MyBase.ReadXml(reader)
                            readNext = False

                        Case PROPERTY_COMMENT
                            ' Steps from the wrapper element onto the serialized value, which
                            ' Deserialize then consumes.
                            reader.Read()

                            ' Assign the deserialized inner xml to the 
                            ' appropriate variables
                            projectXmlSerializer = New XmlSerializer(GetType(String))
                            Me.Comment = CStr(projectXmlSerializer.Deserialize(reader))
                            readNext = True

                        Case PROPERTY_CROSSPINCH
                            reader.Read()

                            projectXmlSerializer = New XmlSerializer(GetType(HeatLoad))
                            _CrossPinch = CType(projectXmlSerializer.Deserialize(reader), HeatLoad)
                            readNext = True

                        Case PROPERTY_DUTY
                            reader.Read()

                            projectXmlSerializer = New XmlSerializer(GetType(HeatLoad))
                            _Duty = CType(projectXmlSerializer.Deserialize(reader), HeatLoad)
                            readNext = True

                        Case PROPERTY_MATCH_PENALTY
                            reader.Read()

                            projectXmlSerializer = New XmlSerializer(GetType(HeatLoad))
                            _MatchPenalty = CType(projectXmlSerializer.Deserialize(reader), HeatLoad)
                            readNext = True

                        Case PROPERTY_STREAMID
                            ' An empty element carries no text, so it is skipped and the current
                            ' id is kept.
                            If Not reader.IsEmptyElement Then
                                reader.Read()

                                If reader.HasValue() Then
                                    Dim parsedStreamId As Guid = Me.StreamId

                                    ' For an unreadable value TryParse sets parsedStreamId to
                                    ' Guid.Empty, so the previous id is lost rather than kept.
                                    Guid.TryParse(reader.Value, parsedStreamId)

                                    Me.StreamId = parsedStreamId
                                End If

                                reader.Read()

                            End If
                            readNext = True


                        Case PROPERTY_WAS_ADDED
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue() Then
                                    ' Any text other than True or False, in any case, leaves the
                                    ' flag False. The field is written directly, so no
                                    ' notification is raised.
                                    Boolean.TryParse(reader.Value(), _WasAdded)
                                End If

                                reader.Read()
                            End If

                            readNext = True

                        Case PROPERTY_WAS_MODIFIED
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue() Then
                                    Boolean.TryParse(reader.Value(), _WasModified)
                                End If

                                reader.Read()
                            End If

                            readNext = True


                        Case PROPERTY_AREA_IMPROVED
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue() Then
                                    Boolean.TryParse(reader.Value(), _AreaImproved)
                                End If
                                reader.Read()
                            End If

                            readNext = True

                    End Select

            End Select

            ' After each handled or skipped node the reader moves on one node, except when the
            ' base class has already moved it.
            If readNext Then reader.Read()

            ' Restores the default for the next node.
            If Not readNext Then readNext = True

            ' Break when the reader gets to the end of the calling element tag.  This keeps it from 
            ' reading into the parent method following this one.
            If reader.Name = StartTagName Then
                ' On this element's closing tag, the reader steps past it and returns so that the
                ' caller continues from the following node.
                reader.Read()
                Exit Sub
            End If

        Loop

    End Sub

    Public Overrides Sub WriteXml(ByVal writer As XmlWriter)
        ' All content is wrapped in an EnvironmentConnector element, and ReadXml expects to start
        ' on that tag.
        writer.WriteStartElement(PROPERTY_ENVIRONMENTCONNECTOR)


        ' Base data is written first. ReadXml matches children by name, so it does not depend on
        ' their order.
        MyBase.WriteXml(writer)

        Dim projectXmlSerializer As XmlSerializer

        writer.WriteStartElement(PROPERTY_CROSSPINCH)
        ' One HeatLoad serializer is reused for the three load elements.
        projectXmlSerializer = New XmlSerializer(GetType(HeatLoad))
        projectXmlSerializer.Serialize(writer, _CrossPinch)
        writer.WriteEndElement()

        writer.WriteStartElement(PROPERTY_DUTY)
        projectXmlSerializer.Serialize(writer, _Duty)
        writer.WriteEndElement()

        writer.WriteStartElement(PROPERTY_MATCH_PENALTY)
        projectXmlSerializer.Serialize(writer, _MatchPenalty)
        writer.WriteEndElement()

        writer.WriteStartElement(PROPERTY_STREAMID)
        ' The Guid is written in its standard hyphenated form, which Guid.TryParse reads back.
        writer.WriteValue(StreamId.ToString)
        writer.WriteEndElement()

        writer.WriteStartElement(PROPERTY_AREA_IMPROVED)
        ' Boolean.ToString writes "True" or "False", which Boolean.TryParse reads back.
        writer.WriteValue(_AreaImproved.ToString)
        writer.WriteEndElement()


        writer.WriteStartElement(PROPERTY_WAS_ADDED)
        writer.WriteValue(_WasAdded.ToString)
        writer.WriteEndElement()


        writer.WriteStartElement(PROPERTY_WAS_MODIFIED)
        writer.WriteValue(_WasModified.ToString)
        writer.WriteEndElement()


        projectXmlSerializer = New XmlSerializer(GetType(String))
        writer.WriteStartElement(PROPERTY_COMMENT)
        projectXmlSerializer.Serialize(writer, Comment)
        writer.WriteEndElement()


        writer.WriteEndElement()
    End Sub

#End Region

    ''' <summary>
    ''' Type as string
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ToString() As String
        Return "EnvironmentConnector " & Name & " " & MyBase.ToString()

    End Function

    ''' <summary>
    ''' Resets the WasRetrofitted, WasAdded , WasModified and AreaImproved flags to false
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ResetToOriginalNetworkSettings() Implements IUnit.ResetToOriginalNetworkSettings
        ' Fields are cleared directly, so no PropertyChanged is raised. WasRetrofitted becomes
        ' False as a result, while the loads and StreamId are kept.
        _WasAdded = False
        _WasModified = False
        _AreaImproved = False

    End Sub

#End Region

End Class
End Namespace
