Imports GalviNor.Units
Imports System.Xml
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace HeatExchange.PinchII.Model
''' <summary>
''' Utility stream network item
''' </summary>
''' <remarks></remarks>
Public Class UtilityStream
    Inherits PinchStream
    Implements INetworkItem, IXmlSerializable

    ''' <summary>
    ''' Define the serialization of the object
    ''' </summary>
    ''' <remarks>UtilityStreamCostIndex</remarks>
    Protected Const PROPERTY_COST_INDEX As String = "CostIndex"

    Private _CostIndex As EnergyCost

    ''' <summary>
    ''' Cost index of the utility
    ''' </summary>
    Public Property CostIndex() As EnergyCost
        Get
            Return _CostIndex
        End Get
        Set(ByVal value As EnergyCost)
            ' Nothing is stored as EnergyCost.Null, and an equal value returns without an event.
            ' The stored value is a clone, not the caller's instance.
            If value Is Nothing Then value = EnergyCost.Null
            If value.Equals(_CostIndex) Then Return
            _CostIndex = CType(value.Clone(), EnergyCost)
            NotifyPropertyChanged(PROPERTY_COST_INDEX)
        End Set
    End Property

    ''' <summary>
    ''' Initial temperature of the stream
    ''' </summary>
    Public Overrides Property InitialTemperature() As Temperature
        Get
            Return _InitialTemperature
        End Get
        Set(ByVal value As Temperature)
            If value Is Nothing Then value = Temperature.Null
            If Not value.Equals(_InitialTemperature) Then
                ' When state changes are barred and StateChanged reports a change for the new
                ' value against the current final temperature, the final temperature is moved next
                ' to the new value before it is stored.
                If Not CanChangeState AndAlso StateChanged(value, FinalTemperature) Then UpdateFinalTemperatureFromParameter(value)
                _InitialTemperature = CType(value.Clone(), Temperature)
                OnTemperatureChanged()
                NotifyPropertyChanged(InitialTemperaturePropertyName)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Validation of a property
    ''' </summary>
    Default Public Overrides ReadOnly Property Item(ByVal columnName As String) As String
        Get
            Select Case columnName
                Case PROPERTY_COST_INDEX
                    ' Three column names read the same cost index rule as error, warning and
                    ' message.
                    Return ValidationRules.CostIndexRule.GetValidator().ValidateError(Me)
                Case "CostIndexWarning"
                    Return ValidationRules.CostIndexRule.GetValidator().ValidateWarning(Me)
                Case "CostIndexMessage"
                    Return ValidationRules.CostIndexRule.GetValidator().ValidateMessage(Me)
                Case Else
                    Return MyBase.Item(columnName)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Constructor used when xml reading is done
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        'Ajout des valeurs publique et par défaut
        _CostIndex = New EnergyCost(1D, EnergyCost.EnergyUnit.DollarPerGigaJoule)
        ' The cost index above is set through its field and raises nothing. The handler is
        ' attached only after these defaults, so they do not trigger the final temperature update.
        Me.InitialTemperature = Temperature.Null
        Me.FinalTemperature = Temperature.Null

        'Stream state changes are not allowed
        Me.CanChangeState = False
        'Adding the handle of the Property change
        AddHandler Me.PropertyChanged, AddressOf HandlePropertyChanged

    End Sub

    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    ''' <param name="copy"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal copy As UtilityStream)

        ' The handler is attached after copying, so the copied temperatures are kept as they are.
        MyBase.New(copy)

        'Ajout de la valeur du circuit à copier
        CostIndex = CType(copy.CostIndex.Clone, EnergyCost)
        'Adding the handle of the Property change
        AddHandler Me.PropertyChanged, AddressOf HandlePropertyChanged

    End Sub

    ''' <summary>
    ''' Clone an object
    ''' </summary>
    ''' <returns>the clone object</returns>
    ''' <remarks></remarks>
    Public Overrides Function Clone() As Object

        Return New UtilityStream(Me)

    End Function

    ''' <summary>
    ''' Copy object properties.
    ''' </summary>
    ''' <param name="otherObject">Object from which the properties need to be copied</param>
    ''' <returns>False if a problem occured, true if otherwise</returns>
    ''' <remarks></remarks>
    Public Overrides Function CopyObjectProperties(ByVal otherObject As Object) As Boolean

        Dim copied As UtilityStream = TryCast(otherObject, UtilityStream)
        ' Returns False and changes nothing when the source is not a UtilityStream. The cost index
        ' is copied before the base properties.
        If copied Is Nothing Then Return False
        'copy properties
        CostIndex = CType(copied.CostIndex.Clone, EnergyCost)
        Return MyBase.CopyObjectProperties(copied)


    End Function

    ''' <summary>
    ''' Compare object with other objects
    ''' </summary>
    ''' <param name="other">The object reference to be compared</param>
    ''' <returns>True if equals, false if otherwise</returns>
    ''' <remarks></remarks>
    Public Overrides Function Equals(ByVal other As Object) As Boolean

        If Not TypeOf (other) Is UtilityStream Then
            Return False
        End If

        Dim otherUtilityStream As UtilityStream = CType(other, UtilityStream)

        If Not Me.CostIndex.Equals(otherUtilityStream.CostIndex) Then
            Return False
        End If

        Return MyBase.Equals(other)

    End Function

    ''' <summary>
    ''' Obtient un hashcode de l'objet.
    ''' </summary>
    ''' <returns>Hashcode</returns>
    ''' <remarks></remarks>
    Public Overrides Function GetHashCode() As Int32
        Dim coderet As Int32 = MyBase.GetHashCode()

        If Not CostIndex Is Nothing Then
            coderet = coderet Xor CostIndex.GetHashCode()
        End If

        Return coderet
    End Function

    Public Function GetSchema() As System.Xml.Schema.XmlSchema Implements System.Xml.Serialization.IXmlSerializable.GetSchema
        Return Nothing
    End Function

    ''' <summary>
    ''' Read Xml values of the object 
    ''' </summary>
    ''' <param name="reader">Xml Reader</param>
    ''' <remarks></remarks>
    Public Overrides Sub ReadXml(reader As XmlReader) Implements IXmlSerializable.ReadXml

        ' Expects the reader on the stream's root element. Unknown children are passed over, and
        ' reading stops after the root end tag.
        Dim rootName As String = reader.Name
        Dim readerProceeded As Boolean = True
        Dim serializer As XmlSerializer = Nothing

        'Move to first element.
        reader.Read()

        'While the reader is not at the end of the file.
        While Not reader.EOF

            Select Case reader.NodeType

                Case XmlNodeType.Element

                    Select Case reader.Name

                        'Reading Pinchstream network values
                        Case PROPERTY_PINCH_STREAM
                            MyBase.ReadXml(reader)
                            ' No extra Read follows the nested read, which has moved the reader
                            ' itself.
                            readerProceeded = False

                            'Reading cost Index
                        Case PROPERTY_COST_INDEX
                            'Move to node content,
                            reader.Read()
                            serializer = New XmlSerializer(GetType(EnergyCost))
                            ' Assigned to the field, so there is no clone and no event, and
                            ' Nothing is not replaced by EnergyCost.Null.
                            _CostIndex = CType(serializer.Deserialize(reader), EnergyCost)
                            readerProceeded = False
                    End Select

            End Select

            'Avance au prochain element
            If readerProceeded Then reader.Read()
            If (Not readerProceeded) Then readerProceeded = True

            'Valide si le lecteur à finie de lire l'element racine soit la collection de circuit
            If reader.Name = rootName Then
                reader.Read()
                Return
            End If

        End While

    End Sub

    ''' <summary>
    ''' Write Xml values for the object
    ''' </summary>
    ''' <param name="writer">Xml writer</param>
    ''' <remarks></remarks>
    Public Overrides Sub WriteXml(writer As XmlWriter) Implements IXmlSerializable.WriteXml

        Dim serialiser As XmlSerializer = Nothing

        writer.WriteStartElement(PROPERTY_PINCH_STREAM)
        MyBase.WriteXml(writer)

        ' The cost index is written inside the pinch stream element, after the base content, and
        ' both elements are closed here.
        writer.WriteStartElement(PROPERTY_COST_INDEX)
        serialiser = New XmlSerializer(GetType(EnergyCost))
        serialiser.Serialize(writer, _CostIndex)
        writer.WriteEndElement()
        writer.WriteEndElement()

    End Sub

    Private Sub UpdateFinalTemperature()
        UpdateFinalTemperatureFromParameter(Me.InitialTemperature)
    End Sub

    ''' <summary>
    ''' Keeps the final temperature 0.1 °C past the initial one in the stream's direction, in
    ''' Celsius whatever the input unit. A cold stream at 20 °C gets 20.1 °C, and a hot one at 150
    ''' °C gets 149.9 °C. Undefined streams and invalid numbers leave it unchanged.
    ''' </summary>
    Private Sub UpdateFinalTemperatureFromParameter(ByVal futurInitialTemperature As Temperature)
        If Not UnitUtil.IsValidNumber(futurInitialTemperature) Then Return

        Select Case IsHotColdOrUndefined
            Case HotColdOrUndefined.Cold
                Me.FinalTemperature = New Temperature(CDec(CDbl(futurInitialTemperature.Value(Temperature.Unit.Celsius)) + 0.1), Temperature.Unit.Celsius)
            Case HotColdOrUndefined.Hot
                Me.FinalTemperature = New Temperature(CDec(CDbl(futurInitialTemperature.Value(Temperature.Unit.Celsius)) - 0.1), Temperature.Unit.Celsius)
        End Select

    End Sub

    ''' <summary>
    ''' Runs on this stream's own PropertyChanged, so every change reported under the initial
    ''' temperature's name recomputes the final temperature.
    ''' </summary>
    Private Sub HandlePropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)

        If e.PropertyName.Equals(Me.InitialTemperaturePropertyName) Then
            UpdateFinalTemperature()
        End If

    End Sub

End Class
End Namespace
