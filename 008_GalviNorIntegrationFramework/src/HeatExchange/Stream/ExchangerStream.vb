' Models a stream inside an exchanger stage, extending AStream with three optional temperature
' limits: a maximum temperature, a minimum initial temperature and a maximum final temperature.
' Each constructor sets these limits to Temperature.Null. The Item indexer checks the final
' temperature against each limit that passes UnitUtil.IsValidNumber, plus the base initial
' temperature, and returns the first failure as a localized message. ValidateEquipment turns that
' message into a ValidationItem on a shared stack. Cloning, equality and hashing cover the limits
' along with the base state, and WriteXml/ReadXml wrap the base element and the three limits in
' one ExchangerStream element.
Option Infer Off

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Units

Namespace HeatExchange.Stream
    ''' <summary>
    ''' A class for a stream inside a stage class
    ''' </summary>
    Public Class ExchangerStream : Inherits AStream

#Region " Fields "


        ''' <summary>
        ''' Stage ceiling for the final temperature; when valid, a final temperature above it
        ''' produces the stage error in Item.
        ''' </summary>
        Public Property MaxTemperature As Temperature

        ''' <summary>
        ''' Lower bound for the final temperature; when valid, it is the first limit Item checks.
        ''' </summary>
        Public Property MinInitialTemperature As Temperature

        ''' <summary>
        ''' Upper bound for the final temperature; Item reports a breach with the between-range
        ''' message.
        ''' </summary>
        Public Property MaxFinalTemperature As Temperature

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Creates a new exchanger stream
        ''' </summary>
        Public Sub New()

            MyBase.New()

            ' Each limit starts as Temperature.Null, and Item applies a limit only when it passes
            ' UnitUtil.IsValidNumber.
            Me._MaxTemperature = Temperature.Null
            Me._MinInitialTemperature = Temperature.Null
            Me._MaxFinalTemperature = Temperature.Null

        End Sub
        ''' <summary>
        ''' Create a new exchanger stream with a name
        ''' </summary>
        ''' <param name="name">the stream name</param>
        Public Sub New(ByVal name As String)

            MyBase.New(name)

            Me._MaxTemperature = Temperature.Null
            Me._MinInitialTemperature = Temperature.Null
            Me._MaxFinalTemperature = Temperature.Null

        End Sub
        ''' <summary>
        ''' Create a new exchanger stream
        ''' </summary>
        ''' <param name="name">the stream name</param>
        ''' <param name="initialTemperature">the initial temperature</param>
        ''' <param name="finalTemperature">the final temperature</param>
        ''' <param name="flow">the flow</param>
        Public Sub New(ByVal name As String, ByVal initialTemperature As Temperature, _
                       ByVal finalTemperature As Temperature, ByVal flow As MassFlow)
            MyBase.New(name, initialTemperature, finalTemperature, flow)

            Me._MaxTemperature = Temperature.Null
            Me._MinInitialTemperature = Temperature.Null
            Me._MaxFinalTemperature = Temperature.Null
        End Sub
        ''' <summary>
        ''' Create an exchanger stream
        ''' </summary>
        ''' <param name="stream"></param>
        Public Sub New(ByVal stream As ExchangerStream)
            ' The base part is copied first; when stream is Nothing the method returns early, so
            ' the three limits keep the field default Nothing rather than Temperature.Null.
            MyBase.New(CType(stream, AStream))

            If stream Is Nothing Then Exit Sub

            ' Each limit is taken through its own Clone and cast back to Temperature.
            Me._MaxTemperature = CType(stream.MaxTemperature.Clone(), Temperature)
            Me._MinInitialTemperature = CType(stream.MinInitialTemperature.Clone(), Temperature)
            Me._MaxFinalTemperature = CType(stream.MaxFinalTemperature.Clone(), Temperature)

        End Sub
#End Region

#Region " Methods "

        Public Overrides Function Clone() As Object

            ' Cloning goes through the copy constructor, so the base state and all three limits
            ' are carried over.
            Return New ExchangerStream(Me)

        End Function

        ''' <summary>
        ''' Returns False for anything that is not an ExchangerStream, compares the three limits,
        ''' and only then defers to the base comparison.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean

            Dim stremOther As ExchangerStream = TryCast(other, ExchangerStream)

            If stremOther Is Nothing Then Return False
            If Not _MaxTemperature.Equals(stremOther.MaxTemperature) Then Return False
            If Not _MinInitialTemperature.Equals(stremOther.MinInitialTemperature) Then Return False
            If Not _MaxFinalTemperature.Equals(stremOther.MaxFinalTemperature) Then Return False

            Return MyBase.Equals(stremOther)

        End Function

        ''' <summary>
        ''' Starts from the base hash and XORs in the hash of each limit that is not Nothing, so it
        ''' uses the same members as Equals.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer

            Dim hashCodeValue As Integer = MyBase.GetHashCode()

            If Me._MaxTemperature IsNot Nothing Then hashCodeValue = hashCodeValue Xor _MaxTemperature.GetHashCode
            If Me._MinInitialTemperature IsNot Nothing Then hashCodeValue = hashCodeValue Xor _MinInitialTemperature.GetHashCode
            If Me._MaxFinalTemperature IsNot Nothing Then hashCodeValue = hashCodeValue Xor _MaxFinalTemperature.GetHashCode

            Return hashCodeValue

        End Function

        ''' <summary>
        ''' Only the final temperature gets extra checks, in this order: minimum initial, base
        ''' initial temperature, maximum final, then stage maximum; the first failure is returned.
        ''' All comparisons round both sides to 0.1 in Celsius, so a final of 79.96 °C rounds to
        ''' 80.0 and is not reported as below a limit of 80.0 °C.
        ''' </summary>
        Public Overrides ReadOnly Property Item(ByVal columnName As String) As String
            Get
                Select Case columnName
                    Case AStream.FinalTemperaturePropertyName
                        ' Without a usable final temperature none of the limits can be compared,
                        ' so only the base message applies.
                        If Not UnitUtil.IsValidNumber(FinalTemperature) Then Return MyBase.Item(columnName)

                        ' The display unit is resolved from the symbol the final temperature
                        ' currently uses, so limits in messages are shown in that same unit.
                        Dim unit As Temperature.Unit = TryCast(UnitUtil.SymbolToUnit(FinalTemperature.CurrentUnitSymbol, FinalTemperature.GetBaseUnit), Temperature.Unit)

                        If UnitUtil.IsValidNumber(_MinInitialTemperature) Then
                            If Math.Round(FinalTemperature.Value(Temperature.Unit.Celsius), 1) < Math.Round(_MinInitialTemperature.Value(Temperature.Unit.Celsius), 1) Then
                                ' The same between-range message is used for both the
                                ' minimum-initial and the maximum-final failure when both limits are set.
                                If UnitUtil.IsValidNumber(_MaxFinalTemperature) Then
                                    Return String.Format(ResourcesUtil.GetString(STR_SHOULD_BE_BETWEEN_THE_TIN_AND_TOUT_OF_THE_STREAM), Me.Name, _MinInitialTemperature.Value(unit), _MaxFinalTemperature.Value(unit), unit.Symbol)
                                End If
                                ' With only the minimum initial limit set, the message appends
                                ' that limit formatted to two decimals plus the unit symbol.
                                Return Me.Name & ResourcesUtil.GetString(STR_MUST_BE_HIGHER_THAN) & FormatNumber(_MinInitialTemperature.Value(unit), 2) & unit.Symbol
                            End If
                        End If

                        ' Check that final temperature is higher then Tin
                        If UnitUtil.IsValidNumber(MyBase.InitialTemperature) Then
                            ' The final temperature may not fall below the stream's own inlet
                            ' temperature, using the same 0.1 °C rounding.
                            If Math.Round(FinalTemperature.Value(Temperature.Unit.Celsius), 1) < Math.Round(MyBase.InitialTemperature.Value(Temperature.Unit.Celsius), 1) Then
                                Return Me.Name & ResourcesUtil.GetString(STR_MUST_BE_HIGHER_THAN) & FormatNumber(MyBase.InitialTemperature.Value(unit), 2) & unit.Symbol
                            End If
                        End If

                        If UnitUtil.IsValidNumber(_MaxFinalTemperature) Then
                            If Math.Round(FinalTemperature.Value(Temperature.Unit.Celsius), 1) > Math.Round(_MaxFinalTemperature.Value(Temperature.Unit.Celsius), 1) Then
                                ' The between-range message is reused here, formatted with both
                                ' the minimum initial and maximum final values.
                                Return String.Format(ResourcesUtil.GetString(STR_SHOULD_BE_BETWEEN_THE_TIN_AND_TOUT_OF_THE_STREAM), Me.Name, _MinInitialTemperature.Value(unit), _MaxFinalTemperature.Value(unit), unit.Symbol)
                            End If
                        End If

                        If UnitUtil.IsValidNumber(_MaxTemperature) Then
                            If Math.Round(FinalTemperature.Value(Temperature.Unit.Celsius), 1) > Math.Round(_MaxTemperature.Value(Temperature.Unit.Celsius), 1) Then
                                ' Unlike the other messages, the stage maximum is always shown in
                                ' Celsius to one decimal, whatever the display unit.
                                Return ResourcesUtil.GetString(STR_TEMP_OUT_FOR_THE_STAGE) & Me.Name & ResourcesUtil.GetString(STR_MUST_BE_LOWER_THAN_MAX_TEMP_OF_THIS_STAGE) & FormatNumber(_MaxTemperature.Value(Temperature.Unit.Celsius), 1) & Temperature.Unit.Celsius.Symbol & ")."
                            End If
                        End If
                    Case Else
                        ' Every other column is validated by the base class alone.
                        Return MyBase.Item(columnName)
                End Select

                ' Reached when the final temperature passes every applicable check, leaving the
                ' base result.
                Return MyBase.Item(columnName)

            End Get
        End Property

        ''' <summary>
        ''' A missing stack is created so callers can chain several pieces of equipment into one
        ''' stack. Only the final-temperature message is checked. A non-empty message is pushed as
        ''' an error under exchangerName and sets IsValid to False; a clean result leaves IsValid
        ''' untouched.
        ''' </summary>
        Public Overrides Function ValidateEquipment(ByVal exchangerName As String, _
                                                    Optional ByVal errorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)

            If errorStack Is Nothing Then errorStack = New Stack(Of ValidationItem)

            Dim error1 As String = Nothing

            error1 = Me.Item(ExchangerStream.FinalTemperaturePropertyName)

            If Not IsNullOrEmptyString(error1) Then
                errorStack.Push(New ValidationItem(exchangerName, error1, enumSeverity.Errors))
                Me.IsValid = False
            End If

            Return errorStack

        End Function

        ''' <summary>
        ''' Output is one ExchangerStream element containing the base output, then MaxTemperature,
        ''' MaxFinalTemperature and MinInitialTemperature, each wrapping a serialized Temperature.
        ''' ReadXml matches these by name, so the element names here must stay equal to the ones it
        ''' looks for.
        ''' </summary>
        Public Overrides Sub WriteXml(ByVal writer As System.Xml.XmlWriter)

            writer.WriteStartElement(STR_EXCHANGERSTREAM)

            MyBase.WriteXml(writer)

            ' write max temperature
            writer.WriteStartElement(STR_MAXTEMPERATURE)
            Dim serializer As New Xml.Serialization.XmlSerializer(GetType(Temperature))
            serializer.Serialize(writer, _MaxTemperature)
            writer.WriteEndElement()

            ' write max final temperature
            writer.WriteStartElement(STR_MAXFINALTEMPERATURE)
            serializer = New Xml.Serialization.XmlSerializer(GetType(Temperature))
            serializer.Serialize(writer, _MaxFinalTemperature)
            writer.WriteEndElement()

            ' write min initial temperature
            writer.WriteStartElement(STR_MININITIALTEMPERATURE)
            serializer = New Xml.Serialization.XmlSerializer(GetType(Temperature))
            serializer.Serialize(writer, _MinInitialTemperature)
            writer.WriteEndElement()

            writer.WriteEndElement() ' end exchanger element

        End Sub

        ''' <summary>
        ''' Expects the reader on the root element, remembers its name, steps inside, and dispatches
        ''' each child element by name until a node with the root name appears again or the input
        ''' ends.
        ''' </summary>
        Public Overrides Sub ReadXml(ByVal reader As System.Xml.XmlReader)

            Dim rootName As String = reader.Name ' should be "exchangerStream"
            Dim read As Boolean = True
            Dim serializer As Xml.Serialization.XmlSerializer

            If read Then
                ' The flag is always True at this point, so this Read always moves off the root
                ' start tag.
                reader.Read()
            End If

            Do Until reader.EOF

                Select Case reader.NodeType

                    Case Xml.XmlNodeType.Element

                        Select Case reader.Name

                            Case STR_ASTREAM
                                MyBase.ReadXml(reader)
                                ' After the base reader returns, the Read at the end of this pass
                                ' is skipped, so the node the base reader stopped on is not passed
                                ' over.
                                read = False

                            Case STR_MAXTEMPERATURE
                                ' Steps into the limit element so the serializer starts at the
                                ' Temperature content.
                                reader.Read()
                                serializer = New Xml.Serialization.XmlSerializer(GetType(Temperature))
                                _MaxTemperature = CType(serializer.Deserialize(reader), Temperature)
                                read = True

                            Case STR_MININITIALTEMPERATURE
                                reader.Read()
                                serializer = New Xml.Serialization.XmlSerializer(GetType(Temperature))
                                _MinInitialTemperature = CType(serializer.Deserialize(reader), Temperature)
                                read = True

                            Case STR_MAXFINALTEMPERATURE
                                reader.Read()
                                serializer = New Xml.Serialization.XmlSerializer(GetType(Temperature))
                                _MaxFinalTemperature = CType(serializer.Deserialize(reader), Temperature)
                                read = True

                        End Select

                End Select

                ' Advances to the next node unless the base reader just handled the current
                ' element.
                If read Then
                    reader.Read()
                End If

                If Not read Then
                    ' The skip applies to one pass only.
                    read = True
                End If

                ' Meeting the root name again ends the element; reading past it leaves the reader
                ' after this stream for the caller.
                If reader.Name = rootName Then
                    reader.Read()
                    Exit Do
                End If

            Loop

        End Sub

#End Region

#Region "Constant variables"

        ''' <summary>
        ''' Element names shared by WriteXml and ReadXml.
        ''' </summary>
        Protected Const STR_EXCHANGERSTREAM As String = "ExchangerStream"

        Protected Const STR_MAXTEMPERATURE As String = "MaxTemperature"

        Protected Const STR_MAXFINALTEMPERATURE As String = "MaxFinalTemperature"

        Protected Const STR_MININITIALTEMPERATURE As String = "MinInitialTemperature"

        ''' <summary>
        ''' Integer keys passed to ResourcesUtil.GetString to fetch localized message text for Item.
        ''' </summary>
        Protected Const STR_AND As Integer = 994

        Protected Const STR_TEMP_OUT_FOR_THE_STAGE As Integer = 9409

        Protected Const STR_MUST_BE_LOWER_THAN_MAX_TEMP_OF_THIS_STAGE As Integer = 9411

        Protected Const STR_SHOULD_BE_BETWEEN_THE_TIN_AND_TOUT_OF_THE_STREAM As Integer = 9417

        Protected Const STR_MUST_BE_HIGHER_THAN As Integer = 9418

#End Region

    End Class
End Namespace
