' Models one heat exchanger as a link from a hot stream (From) to a cold stream (To), holding its
' area, duty, LMTD, cross-pinch and match-penalty measures, the flags that fix stream
' temperatures, and retrofit flags that compare the current area and duty with a stored baseline.
' Most setters replace Nothing with the unit type's Null value, skip unchanged values and raise
' NotifyPropertyChanged; Area and OriginalArea also announce AdditionnalArea, which is computed
' from both. The copy constructor and Clone give each copy its own measure objects, while
' CopyObjectProperties goes through the setters so that change notifications fire. WriteXml writes
' an Exchanger element holding the base data and then one child per value, and ReadXml walks the
' child elements by name until it reaches the node named like the one it started on.
' ResetToOriginalNetworkSettings takes the current area and duty as the new baseline and clears
' the retrofit flags.
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' A Heat Exchanger
    ''' </summary>
    Public Class Exchanger
        Inherits AExchanger
        Implements IExchanger
        Implements IGraphLink

#Region " Declarations "
        ''' <summary>
        ''' Current exchanger area. The Area setter never stores Nothing, but ReadXml and the copy
        ''' constructor assign this field directly.
        ''' </summary>
        Private _Area As Surface
        ''' <summary>
        ''' Retrofit flag that ResetToOriginalNetworkSettings clears together with WasAdded and
        ''' WasModified.
        ''' </summary>
        Private _AreaImproved As Boolean
        ''' <summary>
        ''' Exposed through the To property. It stays Guid.Empty until it is set or read from XML.
        ''' </summary>
        Private _ColdStreamID As Guid
        Private _CrossPinch As HeatLoad
        Private _Duty As HeatLoad
        Private _FixColdTin As Boolean
        Private _FixColdTout As Boolean
        Private _FixHotTin As Boolean
        Private _FixHotTout As Boolean
        ''' <summary>
        ''' Exposed through the From property. Like the cold stream ID, it starts as Guid.Empty.
        ''' </summary>
        Private _HotStreamID As Guid
        Private _Lmtd As DeltaTemperature
        Private _MatchPenalty As HeatLoad
        ''' <summary>
        ''' Baseline area that AdditionnalArea subtracts from Area. ResetToOriginalNetworkSettings
        ''' refreshes it from the current Area.
        ''' </summary>
        Private _OriginalArea As Surface
        Private _OriginalDuty As HeatLoad

        ''' <summary>
        ''' WasAdded and WasModified together make up the read-only WasRetrofitted value.
        ''' </summary>
        Private _WasAdded As Boolean
        Private _WasModified As Boolean
        ''' <summary>
        ''' Set at the end of Dispose so that the disposal body runs at most once.
        ''' </summary>
        Private disposedValue As Boolean
#End Region

#Region " Constants "
        ''' <summary>
        ''' These strings serve both as XML element names in ReadXml and WriteXml and as the names
        ''' passed to NotifyPropertyChanged, so changing one changes the file format and stored XML
        ''' with the old name will no longer be read into that value.
        ''' </summary>
        Private Const PROPERTY_AREA_IMPROVED As String = "AreaImproved"
        Private Const PROPERTY_COMMENT As String = "Comment"
        Private Const PROPERTY_EXCHANGER = "Exchanger"
        Private Const PROPERTY_CROSS_PINCH As String = "CrossPinch"
        Private Const PROPERTY_DUTY As String = "Duty"
        Private Const PROPERTY_FIXCOLDTIN As String = "FixColdTin"
        Private Const PROPERTY_FIXCOLDTOUT As String = "FixColdTout"
        Private Const PROPERTY_FIXHOTTIN As String = "FixHotTin"
        Private Const PROPERTY_FIXHOTTOUT As String = "FixHotTout"
        Private Const PROPERTY_MATCH_PENALTY As String = "MatchPenalty"
        Private Const PROPERTY_LMTD As String = "Lmtd"
        ''' <summary>
        ''' Used only for change notification; AdditionnalArea is derived and is never written to
        ''' XML.
        ''' </summary>
        Private Const PROPERTY_ADDITIONNAL_AREA As String = "AdditionnalArea"
        Private Const PROPERTY_AREA As String = "Area"
        Private Const PROPERTY_ORIGINAL_AREA As String = "OriginalArea"
        Private Const PROPERTY_ORIGINAL_DUTY As String = "OriginalDuty"
        Private Const PROPERTY_COLD_STREAMID As String = "ColdStreamID"
        Private Const PROPERTY_HOT_STREAMID As String = "HotStreamID"
        Private Const PROPERTY_WAS_ADDED As String = "WasAdded"
        Private Const PROPERTY_WAS_MODIFIED As String = "WasModified"
        Private Const PROPERTY_WAS_RETROFITTED As String = "WasRetrofitted"
        ''' <summary>
        ''' Element at which ReadXml hands the reader to Deserialize instead of reading a value
        ''' itself.
        ''' </summary>
        Private Const PROPERTY_NAME As String = "Name"
#End Region

#Region " PROPERTIES "
        ''' <summary>
        ''' Computed as Area minus OriginalArea, with both converted to square metres first so the
        ''' stored units don't matter: Area 120 m² and OriginalArea 100 m² give 20 m², and a reduced
        ''' area gives a negative result. If UnitUtil.AreValidNumbers rejects either operand,
        ''' Surface.Null() is returned instead.
        ''' </summary>
        Public ReadOnly Property AdditionnalArea() As Surface Implements IExchanger.AdditionnalArea
            Get
                If UnitUtil.AreValidNumbers(New AMeasure() {Area, OriginalArea}) Then
                    Return New Surface(Area.Value(GalviNor.Units.Surface.Unit.SquareMetre) - OriginalArea.Value(GalviNor.Units.Surface.Unit.SquareMetre), GalviNor.Units.Surface.Unit.SquareMetre)
                Else
                    Return Surface.Null()
                End If
            End Get
        End Property
        Public Property Area() As Surface Implements IExchanger.Area
            Get
                Return _Area
            End Get
            Set(ByVal newValue As Surface)
                ' Normalising Nothing to the Null surface keeps the getter from returning Nothing
                ' through this path and makes the Equals call below safe.
                If newValue Is Nothing Then newValue = Surface.Null()
                ' Unchanged values raise no events. AdditionnalArea is announced as well because
                ' its value depends on Area.
                If Not newValue.Equals(_Area) Then
                    _Area = newValue
                    NotifyPropertyChanged(PROPERTY_AREA)
                    NotifyPropertyChanged(PROPERTY_ADDITIONNAL_AREA)
                End If
            End Set
        End Property
        Public Property AreaImproved As Boolean Implements IWasRetrofitted.AreaImproved
            Get
                Return _AreaImproved
            End Get
            Set(value As Boolean)
                If value.Equals(_AreaImproved) Then Return
                _AreaImproved = value
                NotifyPropertyChanged(PROPERTY_AREA_IMPROVED)
            End Set
        End Property
        ''' <summary>
        ''' The cold stream ID doubles as the graph link's target. This setter raises no change
        ''' notification.
        ''' </summary>
        Public Property [To]() As Guid Implements IGraphLink.To
            Get
                Return _ColdStreamID
            End Get
            Set(ByVal value As Guid)
                _ColdStreamID = value
            End Set
        End Property
        ''' <summary>
        ''' Auto-property; the default constructor initialises it to String.Empty.
        ''' </summary>
        Public Property Comment As String Implements IUnit.Comment
        Public Property CrossPinch() As HeatLoad Implements IUnit.CrossPinch
            Get
                Return _CrossPinch
            End Get
            Set(ByVal newValue As HeatLoad)
                ' CrossPinch normalises Nothing the same way Duty does but raises no change
                ' notification.
                If newValue Is Nothing Then newValue = HeatLoad.Null
                If Not newValue.Equals(_CrossPinch) Then _CrossPinch = newValue
            End Set
        End Property
        Public Property Duty() As HeatLoad Implements IUnit.Duty
            Get
                Return _Duty
            End Get
            Set(ByVal newValue As HeatLoad)
                If newValue Is Nothing Then newValue = HeatLoad.Null()
                If Not newValue.Equals(_Duty) Then
                    _Duty = newValue
                    NotifyPropertyChanged(PROPERTY_DUTY)
                End If
            End Set
        End Property
        Public Property FixColdTin As Boolean Implements IUnit.FixColdTin
            Get
                Return _FixColdTin
            End Get
            Set(value As Boolean)
                If value.Equals(_FixColdTin) Then Return
                _FixColdTin = value
                NotifyPropertyChanged(PROPERTY_FIXCOLDTIN)
            End Set
        End Property
        Public Property FixColdTout As Boolean Implements IUnit.FixColdTout
            Get
                Return _FixColdTout
            End Get
            Set(value As Boolean)
                If value.Equals(_FixColdTout) Then Return
                _FixColdTout = value
                NotifyPropertyChanged(PROPERTY_FIXCOLDTOUT)
            End Set
        End Property
        Public Property FixHotTin As Boolean Implements IUnit.FixHotTin
            Get
                Return _FixHotTin
            End Get
            Set(value As Boolean)
                If value.Equals(_FixHotTin) Then Return
                _FixHotTin = value
                NotifyPropertyChanged(PROPERTY_FIXHOTTIN)
            End Set
        End Property
        Public Property FixHotTout As Boolean Implements IUnit.FixHotTout
            Get
                Return _FixHotTout
            End Get
            Set(value As Boolean)
                If value.Equals(_FixHotTout) Then Return
                _FixHotTout = value
                NotifyPropertyChanged(PROPERTY_FIXHOTTOUT)
            End Set
        End Property
        Public Property [From]() As Guid Implements IGraphLink.From
            Get
                Return _HotStreamID
            End Get
            Set(ByVal value As Guid)
                _HotStreamID = value
            End Set
        End Property
        ''' <summary>
        ''' The setter stores a clone, so later changes to the caller's object do not reach this
        ''' exchanger. It raises the notification even when the value is equal to the stored one.
        ''' </summary>
        Public Property Lmtd() As DeltaTemperature
            Get
                Return _Lmtd
            End Get
            Set(ByVal newValue As DeltaTemperature)
                If newValue Is Nothing Then
                    _Lmtd = DeltaTemperature.Null
                Else
                    _Lmtd = DirectCast(newValue.Clone(), DeltaTemperature)
                End If
                NotifyPropertyChanged(PROPERTY_LMTD)
            End Set
        End Property
        Public Property MatchPenalty() As HeatLoad Implements IUnit.MatchPenalty
            Get
                Return _MatchPenalty
            End Get
            Set(ByVal newValue As HeatLoad)
                ' MatchPenalty normalises Nothing to the Null load but raises no change
                ' notification.
                If newValue Is Nothing Then newValue = HeatLoad.Null()
                If Not newValue.Equals(_MatchPenalty) Then _MatchPenalty = newValue
            End Set
        End Property
        Public Property OriginalArea() As Surface Implements IExchanger.OriginalArea
            Get
                Return _OriginalArea
            End Get
            Set(ByVal newValue As Surface)
                ' Unlike Area, this setter stores the given reference as it is, with no Nothing
                ' substitution and no equality check, and always raises both notifications.
                _OriginalArea = newValue
                NotifyPropertyChanged(PROPERTY_ORIGINAL_AREA)
                NotifyPropertyChanged(PROPERTY_ADDITIONNAL_AREA)
            End Set
        End Property
        Public Property OriginalDuty() As HeatLoad Implements IExchanger.OriginalDuty
            Get
                Return _OriginalDuty
            End Get
            Set(ByVal newValue As HeatLoad)
                ' Stores the reference unchanged and notifies on every assignment, whether or not
                ' the value differs.
                _OriginalDuty = newValue
                NotifyPropertyChanged(PROPERTY_ORIGINAL_DUTY)
            End Set
        End Property
        Public ReadOnly Property UnitType() As UnitType Implements IUnit.UnitType
            Get
                ' Fixed value that identifies this unit as a process exchanger.
                Return UnitType.ProcessExchanger
            End Get
        End Property
        Public Property WasAdded() As Boolean Implements IWasRetrofitted.WasAdded
            Get
                Return _WasAdded
            End Get
            Set(ByVal value As Boolean)
                If value.Equals(_WasAdded) Then Return
                _WasAdded = value
                NotifyPropertyChanged(PROPERTY_WAS_ADDED)
            End Set
        End Property
        Public Property WasModified() As Boolean Implements IWasRetrofitted.WasModified
            Get
                Return _WasModified
            End Get
            Set(ByVal value As Boolean)
                If value.Equals(_WasModified) Then Return
                _WasModified = value
                NotifyPropertyChanged(PROPERTY_WAS_MODIFIED)
            End Set
        End Property

        Public ReadOnly Property WasRetrofitted() As Boolean Implements IWasRetrofitted.WasRetrofitted
            Get
                ' True when either retrofit flag is set. It has no field of its own.
                Return (WasAdded Or WasModified)
            End Get
        End Property

#End Region

#Region " CONSTRUCTORS "

        ''' <summary>
        ''' Every measure starts as its type's Null value rather than Nothing, so Clone, Equals and
        ''' AdditionnalArea work on a fresh instance. The fields are set directly, so construction
        ''' raises no change notifications.
        ''' </summary>
        Public Sub New()
            Comment = String.Empty

            _ColdStreamID = Guid.Empty
            _HotStreamID = Guid.Empty

            _Area = Surface.Null()
            _AreaImproved = False
            _OriginalArea = Surface.Null()
            _OriginalDuty = HeatLoad.Null()
            _CrossPinch = HeatLoad.Null()
            _Duty = HeatLoad.Null()
            _FixColdTin = False
            _FixColdTout = False
            _FixHotTin = False
            _FixHotTout = False
            _Lmtd = DeltaTemperature.Null()
            _MatchPenalty = HeatLoad.Null()

            _WasAdded = False
            _WasModified = False

        End Sub

        ''' <summary>
        ''' The base copy runs first; then each measure is cloned so the copy and the source share
        ''' no measure objects, while flags and Guids are copied by value. Each measure of Copy must
        ''' be non-Nothing, because Clone is called on it; after Dispose, five of them are Nothing.
        ''' </summary>
        Public Sub New(ByVal Copy As Exchanger)
            MyBase.New(DirectCast(Copy, AExchanger))
            Comment = Copy.Comment
            _AreaImproved = Copy.AreaImproved
            _ColdStreamID = Copy.To
            _HotStreamID = Copy.From
            _CrossPinch = DirectCast(Copy.CrossPinch.Clone(), HeatLoad)
            _Duty = DirectCast(Copy.Duty.Clone(), HeatLoad)
            _FixColdTin = Copy.FixColdTin
            _FixColdTout = Copy.FixColdTout
            _FixHotTin = Copy.FixHotTin
            _FixHotTout = Copy.FixHotTout
            _Lmtd = DirectCast(Copy.Lmtd.Clone(), DeltaTemperature)
            _Area = DirectCast(Copy.Area.Clone(), Surface)
            _OriginalArea = DirectCast(Copy.OriginalArea.Clone(), Surface)
            _OriginalDuty = DirectCast(Copy.OriginalDuty.Clone(), HeatLoad)
            _MatchPenalty = DirectCast(Copy.MatchPenalty.Clone(), HeatLoad)
            _WasAdded = Copy.WasAdded
            _WasModified = Copy.WasModified

        End Sub
#End Region

#Region " PUBLIC FUNCTIONS "
        ''' <summary>
        ''' Delegates to the copy constructor, so the result owns independent clones of every
        ''' measure.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New Exchanger(Me)
        End Function
        ''' <summary>
        ''' Returns False without changing anything when otherObject is not an Exchanger. Otherwise
        ''' it assigns through the property setters, so changed values raise notifications and
        ''' Nothing becomes Null. Only Lmtd is cloned by its setter; the other measures end up as
        ''' the same objects held by Copy. The final result comes from the base class.
        ''' </summary>
        Public Overrides Function CopyObjectProperties(ByVal otherObject As Object) As Boolean
            Dim Copy As Exchanger = TryCast(otherObject, Exchanger)
            If Copy Is Nothing Then Return False
            [To] = Copy.To
            From = Copy.From
            Area = Copy.Area
            AreaImproved = Copy.AreaImproved
            CrossPinch = Copy.CrossPinch
            Duty = Copy.Duty
            FixColdTin = Copy.FixColdTin
            FixColdTout = Copy.FixColdTout
            FixHotTin = Copy.FixHotTin
            FixHotTout = Copy.FixHotTout
            Lmtd = Copy.Lmtd
            MatchPenalty = Copy.MatchPenalty
            OriginalArea = Copy.OriginalArea
            OriginalDuty = Copy.OriginalDuty
            WasAdded = Copy.WasAdded
            WasModified = Copy.WasModified
            Return MyBase.CopyObjectProperties(Copy)
        End Function

        ''' <summary>
        ''' Checks the type, then the links, measures and flags in turn, and returns the base
        ''' class's Equals only when every check passes.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            If Not TypeOf other Is Exchanger Then Return False
            Dim _Other As Exchanger = DirectCast(other, Exchanger)

            If Not [To].Equals(_Other.To) Then Return False
            If Not From.Equals(_Other.From) Then Return False

            If Not Area.Equals(_Other.Area) Then Return False
            If Not OriginalArea.Equals(_Other.OriginalArea) Then Return False
            If Not OriginalDuty.Equals(_Other.OriginalDuty) Then Return False
            ' When this side's value is Nothing, as after Dispose, the comparison is skipped
            ' rather than calling Equals on Nothing. Area, OriginalArea and OriginalDuty above
            ' have no such guard.
            If CrossPinch IsNot Nothing AndAlso Not CrossPinch.Equals(_Other.CrossPinch) Then Return False
            If Duty IsNot Nothing AndAlso Not Duty.Equals(_Other.Duty) Then Return False
            If Not FixColdTin = _Other.FixColdTin Then Return False
            If Not FixColdTout = _Other.FixColdTout Then Return False
            If Not FixHotTin = _Other.FixHotTin Then Return False
            If Not FixHotTout = _Other.FixHotTout Then Return False
            If Lmtd IsNot Nothing AndAlso Not Lmtd.Equals(_Other.Lmtd) Then Return False
            If MatchPenalty IsNot Nothing AndAlso Not MatchPenalty.Equals(_Other.MatchPenalty) Then Return False

            If Not _AreaImproved = _Other.AreaImproved Then Return False
            If Not _WasAdded = _Other.WasAdded Then Return False
            If Not _WasModified = _Other.WasModified Then Return False
            Return MyBase.Equals(other)
        End Function
        ''' <summary>
        ''' XORs the base hash with each value's hash, skipping Nothing values in line with the
        ''' guards in Equals. Booleans hash to 1 for True and 0 for False, so FixColdTin and
        ''' FixColdTout both True contribute 1 Xor 1 = 0, the same as both False.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer = MyBase.GetHashCode()
            hash = hash Xor [To].GetHashCode()
            hash = hash Xor From.GetHashCode()
            If Area IsNot Nothing Then hash = hash Xor Area.GetHashCode()
            If OriginalArea IsNot Nothing Then hash = hash Xor OriginalArea.GetHashCode()
            If OriginalDuty IsNot Nothing Then hash = hash Xor OriginalDuty.GetHashCode()
            If CrossPinch IsNot Nothing Then hash = hash Xor CrossPinch.GetHashCode()
            If Duty IsNot Nothing Then hash = hash Xor Duty.GetHashCode()
            hash = hash Xor FixColdTin.GetHashCode()
            hash = hash Xor FixColdTout.GetHashCode()
            hash = hash Xor FixHotTin.GetHashCode()
            hash = hash Xor FixHotTout.GetHashCode()
            If Lmtd IsNot Nothing Then hash = hash Xor Lmtd.GetHashCode()
            If MatchPenalty IsNot Nothing Then hash = hash Xor MatchPenalty.GetHashCode()
            hash = hash Xor _AreaImproved.GetHashCode()
            hash = hash Xor _WasAdded.GetHashCode()
            hash = hash Xor _WasModified.GetHashCode()
            Return hash
        End Function

        ''' <summary>
        ''' Performs no checks and returns the stack it was given, which is Nothing when the
        ''' argument is omitted.
        ''' </summary>
        Public Overrides Function ValidateEquipment(ByVal NameStream As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            Return ErrorStack
        End Function

        ''' <summary>
        ''' No XML schema is supplied for the format that WriteXml produces.
        ''' </summary>
        Public Function GetSchema() As System.Xml.Schema.XmlSchema
            Return Nothing
        End Function
        ''' <summary>
        ''' Prefixes the base class's text with the word Exchanger.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "Exchanger " & MyBase.ToString()
        End Function
#End Region

#Region " IXmlSerializable Implementation "
        ''' <summary>
        ''' Steps off the starting node and dispatches each child element by name. Nodes it does not
        ''' recognise and non-element nodes are passed over by the Read at the bottom of the loop.
        ''' It returns after consuming the first node whose name equals the starting node's name, or
        ''' stops at the end of input.
        ''' </summary>
        Public Sub ReadXml(ByVal reader As System.Xml.XmlReader)

            ' Remembered so the loop can tell when it has come back to this exchanger's own
            ' closing node.
            Dim NodeName As String = reader.Name
            Dim [Continue] As Boolean = True

            reader.Read()
            While Not reader.EOF
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        Dim PropertyName As String = reader.Name
                        Select Case PropertyName
                            Case PROPERTY_NAME
                                Deserialize(reader, Me)
                                ' Clearing Continue suppresses the loop's own Read once, leaving
                                ' the reader wherever Deserialize positioned it.
                                [Continue] = False
                            Case PROPERTY_COMMENT
                                ' Moves inside the wrapper onto the string element that
                                ' XmlSerializer consumes; the Read at the bottom of the loop then
                                ' passes the wrapper's end tag.
                                reader.Read()
                                Dim xSerial As New XmlSerializer(GetType(String))
                                Comment = CStr(xSerial.Deserialize(reader))
                                [Continue] = True
                            Case PROPERTY_CROSS_PINCH
                                ' Each measure uses the same pattern: step into the wrapper, let
                                ' XmlSerializer consume the inner element, and assign the field
                                ' directly, which bypasses the setter's Nothing normalisation and
                                ' notification.
                                reader.Read()
                                Dim xSerial As New XmlSerializer(GetType(HeatLoad))
                                _CrossPinch = DirectCast(xSerial.Deserialize(reader), HeatLoad)
                                [Continue] = True
                            Case PROPERTY_DUTY
                                reader.Read()
                                Dim xSerial As New XmlSerializer(GetType(HeatLoad))
                                _Duty = DirectCast(xSerial.Deserialize(reader), HeatLoad)
                                [Continue] = True
                            Case PROPERTY_FIXCOLDTIN
                                ' An empty element leaves the field unchanged. Otherwise the first
                                ' Read reaches the text, and Boolean.TryParse accepts True or
                                ' False in any letter case and sets False on failure. The second
                                ' Read lands on the end tag, which the loop then passes.
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then Boolean.TryParse(reader.Value, _FixColdTin)
                                    reader.Read()
                                End If
                                [Continue] = True
                            Case PROPERTY_FIXCOLDTOUT
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then Boolean.TryParse(reader.Value, _FixColdTout)
                                    reader.Read()
                                End If
                                [Continue] = True
                            Case PROPERTY_FIXHOTTIN
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then Boolean.TryParse(reader.Value, _FixHotTin)
                                    reader.Read()
                                End If
                                [Continue] = True
                            Case PROPERTY_FIXHOTTOUT
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then Boolean.TryParse(reader.Value, _FixHotTout)
                                    reader.Read()
                                End If
                                [Continue] = True
                            Case PROPERTY_MATCH_PENALTY
                                reader.Read()
                                Dim xSerial As New XmlSerializer(GetType(HeatLoad))
                                _MatchPenalty = DirectCast(xSerial.Deserialize(reader), HeatLoad)
                                [Continue] = True
                            Case PROPERTY_LMTD
                                reader.Read()
                                Dim xSerial As New XmlSerializer(GetType(DeltaTemperature))
                                _Lmtd = DirectCast(xSerial.Deserialize(reader), DeltaTemperature)
                                [Continue] = True
                            Case PROPERTY_AREA
                                reader.Read()
                                Dim xSerial As New XmlSerializer(GetType(Surface))
                                _Area = DirectCast(xSerial.Deserialize(reader), Surface)
                                [Continue] = True
                            Case PROPERTY_ORIGINAL_AREA
                                reader.Read()
                                Dim xSerial As New XmlSerializer(GetType(Surface))
                                _OriginalArea = DirectCast(xSerial.Deserialize(reader), Surface)
                                [Continue] = True
                            Case PROPERTY_ORIGINAL_DUTY
                                reader.Read()
                                Dim xSerial As New XmlSerializer(GetType(HeatLoad))
                                _OriginalDuty = DirectCast(xSerial.Deserialize(reader), HeatLoad)
                                [Continue] = True
                            Case PROPERTY_COLD_STREAMID
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    ' Guid.TryParse leaves Guid.Empty in the field when the text
                                    ' is not a valid Guid. Without a text node the field keeps its
                                    ' previous value.
                                    If reader.HasValue Then Guid.TryParse(reader.Value, _ColdStreamID)
                                    reader.Read()
                                End If
                                [Continue] = True
                            Case PROPERTY_HOT_STREAMID
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then Guid.TryParse(reader.Value, _HotStreamID)
                                    reader.Read()
                                End If
                                [Continue] = True
                            Case PROPERTY_WAS_ADDED
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then Boolean.TryParse(reader.Value, _WasAdded)
                                    reader.Read()
                                End If
                                [Continue] = True
                            Case PROPERTY_WAS_MODIFIED
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then Boolean.TryParse(reader.Value, _WasModified)
                                    reader.Read()
                                End If
                                [Continue] = True
                            Case PROPERTY_AREA_IMPROVED
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then Boolean.TryParse(reader.Value, _AreaImproved)
                                    reader.Read()
                                End If
                                [Continue] = True
                        End Select
                    Case Else
                        'do nothing
                End Select
                ' Skipped only after Deserialize; the next line restores the default so that later
                ' elements read normally.
                If [Continue] Then reader.Read()
                If Not [Continue] Then [Continue] = True
                ' Compares names only. For a wrapper read from the start, this normally matches
                ' its end tag, which is consumed so the caller continues after this exchanger.
                If reader.Name = NodeName Then
                    reader.Read()
                    Return
                End If
            End While
        End Sub

        ''' <summary>
        ''' ReadXml matches children by name, not by position, so this order is free to change,
        ''' provided each element name stays one that ReadXml handles.
        ''' </summary>
        Public Sub WriteXml(ByVal writer As System.Xml.XmlWriter)
            writer.WriteStartElement(PROPERTY_EXCHANGER)

            ' The base data is written first, inside the Exchanger element, and is read back when
            ' ReadXml meets the Name element.
            Serialize(writer, Me)

            writer.WriteStartElement(PROPERTY_CROSS_PINCH)
            ' One HeatLoad serializer is reused for CrossPinch, Duty and MatchPenalty. Every
            ' serialized measure gets its own inner element, which ReadXml steps into with a Read.
            Dim xSerial As New XmlSerializer(GetType(HeatLoad))
            xSerial.Serialize(writer, _CrossPinch)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_DUTY)
            xSerial.Serialize(writer, _Duty)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_MATCH_PENALTY)
            xSerial.Serialize(writer, _MatchPenalty)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_LMTD)
            xSerial = New XmlSerializer(GetType(DeltaTemperature))
            xSerial.Serialize(writer, _Lmtd)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_AREA)
            xSerial = New XmlSerializer(GetType(Surface))
            xSerial.Serialize(writer, _Area)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_ORIGINAL_AREA)
            xSerial = New XmlSerializer(GetType(Surface))
            xSerial.Serialize(writer, _OriginalArea)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_ORIGINAL_DUTY)
            xSerial = New XmlSerializer(GetType(HeatLoad))
            xSerial.Serialize(writer, _OriginalDuty)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_COLD_STREAMID)
            ' Written as text in the Guid's default format, which Guid.TryParse in ReadXml
            ' accepts.
            writer.WriteValue(_ColdStreamID.ToString())
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_HOT_STREAMID)
            writer.WriteValue(_HotStreamID.ToString())
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_WAS_ADDED)
            ' Boolean.ToString gives True or False, which Boolean.TryParse in ReadXml reads back.
            writer.WriteValue(_WasAdded.ToString())
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_WAS_MODIFIED)
            writer.WriteValue(_WasModified.ToString())
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_AREA_IMPROVED)
            writer.WriteValue(_AreaImproved.ToString())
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

            ' Serialised through XmlSerializer rather than written as plain text, so the comment
            ' sits in an inner element; this matches the extra Read in the Comment case of
            ' ReadXml.
            xSerial = New XmlSerializer(GetType(String))
            writer.WriteStartElement(PROPERTY_COMMENT)
            xSerial.Serialize(writer, Comment)
            writer.WriteEndElement()

            ' Closes the Exchanger element opened at the start of this method.
            writer.WriteEndElement()
        End Sub
#End Region

#Region " Dispose implementation "
        ''' <summary>
        ''' The base class is disposed first. Only an explicit dispose releases the five measure
        ''' objects, but their references are cleared either way, so afterwards those properties
        ''' return Nothing.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If Not disposedValue Then
                MyBase.Dispose(disposing)
                If disposing Then
                    _Duty.Dispose()
                    _Lmtd.Dispose()
                    _MatchPenalty.Dispose()
                    _OriginalArea.Dispose()
                    _OriginalDuty.Dispose()
                End If
                _Duty = Nothing
                _Lmtd = Nothing
                _MatchPenalty = Nothing
                _OriginalArea = Nothing
                _OriginalDuty = Nothing
            End If
            ' Set outside the If so that every later call skips the body.
            disposedValue = True
        End Sub

#End Region

#Region " PUBLIC FUNCTIONS "
        ''' <summary>
        ''' Makes the current state the new baseline. It clones Area and Duty into the originals, so
        ''' with a valid Area of 120 m² the OriginalArea also becomes 120 m² and AdditionnalArea
        ''' drops to 0 m². It then clears all three retrofit flags. Fields are written directly, so
        ''' no change notifications are raised, and Area and Duty must not be Nothing.
        ''' </summary>
        Public Sub ResetToOriginalNetworkSettings() Implements IWasRetrofitted.ResetToOriginalNetworkSettings
            _WasAdded = False
            _WasModified = False
            _OriginalArea = DirectCast(Area.Clone(), Surface)
            _OriginalDuty = DirectCast(Duty.Clone(), HeatLoad)
            _AreaImproved = False
        End Sub
#End Region
    End Class
End Namespace
