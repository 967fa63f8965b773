' Provides the common base for plant equipment objects and the lists that hold them. BaseEquipment
' keeps a name, an equipment type, a GUID and a validity flag. It raises PropertyChanged whenever
' one of these really changes, unless IsUpdating is set. It also defines equality, hashing and
' ordering on those fields, and writes and reads them as four XML child elements.
' BaseEquipmentList wraps BaseList(Of BaseEquipment) with lookups by name, GUID and runtime type,
' plus a typed view that filters the live list each time it is enumerated. BaseIEquipmentList(Of
' T) exposes the same storage as an IList(Of T) by casting each stored item to T.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports GalviNor.Integration.Framework.BaseFramework.Model

Namespace BaseFramework
''' <summary>
''' Base class for all IEquipment. Define equality, comparison and serialization based on  name, id and equipment type
''' </summary>
''' <remarks></remarks>
<Serializable(),
XmlInclude(GetType(Boiler_Room.Blowdown_System.Blowdown)),
XmlInclude(GetType(Boiler_Room.Boiler_System.Boiler)),
XmlInclude(GetType(Boiler_Room.FlashCondenser_System.FlashCondenser)),
XmlInclude(GetType(Boiler_Room.Deaerator_System.Deaerator)),
XmlInclude(GetType(Boiler_Room.Economizer_System.Economizer)),
XmlInclude(GetType(Boiler_Room.Economizer_System.DirectEconomizer)),
XmlInclude(GetType(Boiler_Room.BoilerCombustion_System.BoilerCombustion)),
XmlInclude(GetType(Boiler_Room.WaterHeater_System.WaterHeater)),
XmlInclude(GetType(Refrigeration.Compressor)),
XmlInclude(GetType(Refrigeration.Desuperheater)),
XmlInclude(GetType(Refrigeration.Oilcooler)),
XmlInclude(GetType(Refrigeration.Subcooler)),
XmlInclude(GetType(Refrigeration.Supercharger)),
XmlInclude(GetType(Refrigeration.RefrigerationEquipment)),
XmlInclude(GetType(Compression.Compressor)),
XmlInclude(GetType(Compression.CoolingSystem)),
XmlInclude(GetType(Compression.CentralizedAftercooler)),
XmlInclude(GetType(Compression.CompressionEquipment)),
XmlInclude(GetType(Compression.CompressorStage)),
XmlInclude(GetType(HeatExchange.HeatExchanger.HeatExchanger)),
XmlInclude(GetType(HeatExchange.Stream.ProcessStream)),
XmlInclude(GetType(HeatExchange.Stream.AStream)),
XmlInclude(GetType(HeatExchange.Stream.HeatRecoveryStream)),
XmlInclude(GetType(HeatExchange.Stream.BoilerStreams.FeedwaterStream)),
XmlInclude(GetType(HeatExchange.Stream.BoilerStreams.CondensateReturnStream)),
XmlInclude(GetType(HeatExchange.Stream.BoilerStreams.MakeUpStream)),
XmlInclude(GetType(HeatExchange.Stream.FurnaceStreams.FurnaceLoadStream)),
XmlInclude(GetType(HeatExchange.Stream.FurnaceStreams.OtherAirStream)),
XmlInclude(GetType(HeatExchange.Stream.FurnaceStreams.CombustionAirStream)),
XmlInclude(GetType(HeatExchange.PinchII.Model.UnknownsCalculator)),
XmlInclude(GetType(HeatExchange.PinchII.Model.PinchStream)),
XmlInclude(GetType(HeatExchange.PinchII.Model.Stream)),
XmlInclude(GetType(HeatExchange.PinchII.Model.UtilityStream)),
XmlInclude(GetType(HeatExchange.PinchII.Model.ProcessStreamGroup)),
XmlInclude(GetType(HeatExchange.PinchII.Model.StreamGroup)),
XmlInclude(GetType(HeatExchange.PinchII.Model.Connector)),
XmlInclude(GetType(HeatExchange.PinchII.Model.StreamConnector)),
XmlInclude(GetType(HeatExchange.PinchII.Model.ExchangerConnector)),
XmlInclude(GetType(HeatExchange.PinchII.Model.UtilityExchangerConnector)),
XmlInclude(GetType(HeatExchange.PinchII.Model.Exchanger)),
XmlInclude(GetType(HeatExchange.Stream.Exchanger.AExchanger)),
XmlInclude(GetType(HeatExchange.Stream.Exchanger.AHRExchanger)),
XmlInclude(GetType(HeatExchange.Stream.Exchanger.EquipmentExchanger)),
XmlInclude(GetType(HeatExchange.Stream.Exchanger.BoilerEquipmentExchanger)),
XmlInclude(GetType(HeatExchange.Stream.Exchanger.NonEquipmentExchanger)),
XmlInclude(GetType(HeatExchange.Stream.Exchanger.HotUtilityExchanger)),
XmlInclude(GetType(HeatExchange.Stream.Exchanger.IOExchanger)),
XmlInclude(GetType(HeatExchange.Stream.Exchanger.MixedExchanger)),
XmlInclude(GetType(HeatExchange.Stream.Exchanger.SplitedExchanger)),
XmlInclude(GetType(HeatExchange.Stream.Exchanger.OtherHeatRecoveryExchanger)),
XmlInclude(GetType(HeatExchange.PinchII.Model.EffluentStreamGroup)),
XmlInclude(GetType(HeatExchange.PinchII.Model.Exchanger)),
XmlInclude(GetType(HeatExchange.PinchII.Model.ANetwork)),
XmlInclude(GetType(HeatExchange.PinchII.Model.OriginalNetwork)),
XmlInclude(GetType(HeatExchange.PinchII.Model.RetrofitNetwork)),
XmlInclude(GetType(HeatExchange.PinchII.Model.EnvironmentConnector)),
XmlInclude(GetType(HeatExchange.PinchII.Model.EnergyConnector)),
XmlInclude(GetType(HeatExchange.PinchII.Model.Heater)),
XmlInclude(GetType(HeatExchange.PinchII.Model.Cooler)),
XmlInclude(GetType(HeatExchange.PinchII.Model.UtilityExchangerConnector)),
XmlInclude(GetType(HeatExchange.PinchII.Model.EnergyLossConnector)),
XmlInclude(GetType(HeatExchange.PinchII.Model.Connector)),
XmlInclude(GetType(ThermalEquipment.Direct_Furnace.DirectFurnace)),
XmlInclude(GetType(ThermalEquipment.Economizer.FurnaceEconomizer)),
XmlInclude(GetType(BaseEquipmentRoom)),
CLSCompliant(True)>
Public MustInherit Class BaseEquipment
    Implements IEquipment, IPropertyChanged, IComparable, IDisposable, IComparer(Of IEquipment)
    
    ''' <summary>
    ''' Raised through NotifyPropertyChanged by every property setter and by OnPropertyChanged;
    ''' Dispose(True) drops all subscribers.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements Model.IPropertyChanged.PropertyChanged

    ''' <summary>
    ''' While True, setters still store new values but NotifyPropertyChanged raises nothing, so a
    ''' caller can change several fields without a burst of events; XmlIgnore keeps the flag out of
    ''' serialized XML.
    ''' </summary>
    <XmlIgnore()>
    Protected Property IsUpdating As Boolean = False Implements IPropertyChanged.IsUpdating

    Private _Name As String = ""
    Private _EquipmentType As BaseEquipmentType = BaseEquipmentType.NONE
    Private _IsValid As Boolean = True
    ''' <summary>
    ''' Gets a fresh value in the name-only constructors, but is copied from the source by the
    ''' IEquipment constructor and by CopyObjectProperties, so copies share identity.
    ''' </summary>
    Private _GUID As Guid
    Private mboolDisposed As Boolean = False
    ''' <summary>
    ''' Guards Dispose(Boolean) so subscribers are only cleared on the first call.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' BaseEquipmentList's copy constructor relies on this to put new objects, rather than the
    ''' source's, into the copied list.
    ''' </summary>
    Public MustOverride Function Clone() As Object Implements ICloneable.Clone

    Public Overridable Property Name As String Implements IEquipment.Name
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as an empty string so the Equals call on value just below cannot
            ' fail on a null reference.
            If value Is Nothing Then value = ""
            ' The check is case-sensitive, so renaming "pump" to "Pump" still stores the value and
            ' raises the event.
            If value.Equals(_Name) Then Exit Property
            _Name = value
            NotifyPropertyChanged("Name")
        End Set
    End Property
 
    ''' <summary>
    ''' The element name matches the one Serialize writes and Deserialize reads.
    ''' </summary>
    <XmlElement("EquipmentType", GetType(BaseEquipmentType))> _
    Public Property EquipmentType As BaseEquipmentType Implements IEquipment.EquipmentType
        Get
            Return _EquipmentType
        End Get
        Set(ByVal value As BaseEquipmentType)
            If value = _EquipmentType Then Exit Property
            _EquipmentType = value
            NotifyPropertyChanged("EquipmentType")
        End Set
    End Property

    <XmlElement("GUID", GetType(Guid))> Public Property GUID As Guid Implements IEquipment.GUID
        Get
            Return Me._GUID
        End Get
        Set(ByVal value As Guid)
            If value = Me._GUID Then Exit Property
            Me._GUID = value
            NotifyPropertyChanged("GUID")
        End Set
    End Property

    <XmlElement("IsValid", GetType(Boolean))> Public Property IsValid As Boolean Implements IEquipment.IsValid
        Get
            Return _IsValid
        End Get
        Set(ByVal value As Boolean)
            If value = _IsValid Then Exit Property
            _IsValid = value
            NotifyPropertyChanged("IsValid")
        End Set
    End Property

    ''' <summary>
    ''' Chains to the named constructor so even an unnamed instance gets its own new GUID.
    ''' </summary>
    Protected Sub New()
        Me.New("")
    End Sub
     
    ''' <summary>
    ''' Assigns the fields directly rather than through the setters, so no PropertyChanged is raised
    ''' during construction.
    ''' </summary>
    Protected Sub New(ByVal Name As String)
        _Name = Name
        _EquipmentType = BaseEquipmentType.NONE
        _GUID = Guid.NewGuid
        _IsValid = True
    End Sub

    ''' <summary>
    ''' A Nothing source yields the same defaults as New(""); otherwise all four fields, GUID
    ''' included, are taken from the source.
    ''' </summary>
    Protected Sub New(ByVal Equipment As IEquipment)
        If Equipment Is Nothing Then
            _Name = ""
            _EquipmentType = BaseEquipmentType.NONE
            _GUID = Guid.NewGuid
            _IsValid = True
        Else
            _Name = Equipment.Name
            _EquipmentType = Equipment.EquipmentType
            _GUID = Equipment.GUID
            _IsValid = Equipment.IsValid
        End If

    End Sub


    Public Overrides Function ToString() As String
        ' For a boiler named B1 this gives "[BaseEquipment]Name=B1 ,EquipmentType=Boiler".
        Return "[BaseEquipment]Name=" & _Name & " ,EquipmentType=" & EquipmentTypeToString(_EquipmentType)
    End Function

    ''' <summary>
    ''' Both compressor types map to the same label "Compressor", and any enum member not listed
    ''' returns an empty string.
    ''' </summary>
    Public Shared Function EquipmentTypeToString(ByVal EquipmentType As BaseEquipmentType) As String
        Select Case EquipmentType
            Case BaseEquipmentType.BLOWDOWN : Return "Blowdown"
            Case BaseEquipmentType.BOILER : Return "Boiler"
            Case BaseEquipmentType.FLASHCONDENSER : Return "FlashCondenser"
            Case BaseEquipmentType.DEAERATOR : Return "Deaerator"
            Case BaseEquipmentType.ECONOMIZER : Return "Economizer"
            Case BaseEquipmentType.FEEDWATER : Return "FeedWater"
            Case BaseEquipmentType.WATERHEATER : Return "Waterheater"
            Case BaseEquipmentType.HEATEXCHANGER : Return "Heat Exchanger"
            Case BaseEquipmentType.NONE : Return "None"
            Case BaseEquipmentType.STREAM : Return "Process Stream"
            'Refrigeration
            Case BaseEquipmentType.COMPRESSORREFRIGERATION : Return "Compressor"
            Case BaseEquipmentType.DESUPERHEATER : Return "Desuperheater"
            Case BaseEquipmentType.OILCOOLERREFRIGERATION : Return "Oilcooler"
            Case BaseEquipmentType.SUBCOOLER : Return "Subcooler"
            Case BaseEquipmentType.SUPERCHARGER : Return "Supercharger"
            'Compression
            Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR : Return "Compressor"
            Case BaseEquipmentType.AFTERCOOLER : Return "Aftercooler"
            Case BaseEquipmentType.INTERCOOLER : Return "Intercooler"
            Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR : Return "Oil cooler"
            Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER : Return "Centralized aftercooler"
            Case BaseEquipmentType.COOLINGSYSTEM : Return "Cooling system"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Two equipments are equal when validity, type and name (case-sensitive) all match; the GUID
    ''' is ignored, so separately created objects with the same name and type compare equal.
    ''' </summary>
    Public Overrides Function Equals(ByVal other As Object) As Boolean
        Dim otherEquipment As BaseEquipment
        ' TypeOf yields False for Nothing, so a null argument returns False here.
        If TypeOf (other) Is BaseEquipment Then
            otherEquipment = CType(other, BaseEquipment)
        Else
            Return False
        End If
        If otherEquipment Is Nothing Then Return False
        If Not Me._IsValid.Equals(otherEquipment.IsValid) Then Return False
        If Not Me._EquipmentType.Equals(otherEquipment.EquipmentType) Then Return False
        If Not Me._Name.Equals(otherEquipment.Name) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Writes four child elements (Name, EquipmentType, GUID, IsValid) inside whatever element the
    ''' writer is currently in; the caller opens and closes the wrapping element. The type is
    ''' written as its enum member name so Enum.Parse in Deserialize can read it back.
    ''' </summary>
    Public Shared Sub Serialize(ByVal writer As XmlWriter, ByVal Equipment As BaseEquipment)
        Dim ser As XmlSerializer = Nothing

        writer.WriteStartElement("Name")
        writer.WriteValue(Equipment.Name)
        writer.WriteEndElement()

        writer.WriteStartElement("EquipmentType")
        writer.WriteValue(Equipment.EquipmentType.ToString)
        writer.WriteEndElement()

        writer.WriteStartElement("GUID")
        writer.WriteValue(Equipment.GUID.ToString)
        writer.WriteEndElement()


        writer.WriteStartElement("IsValid")
        writer.WriteValue(Equipment.IsValid)
        writer.WriteEndElement()

    End Sub

    ''' <summary>
    ''' Reads from the reader's current node, so the reader must sit on or before the first of the
    ''' four elements with no other element in between. Element names match case-insensitively and
    ''' in any order. Non-element nodes are stepped over. Reading stops at EOF, after four
    ''' recognized elements, or at the first unrecognized element, which is left as the current node
    ''' because Exit While skips the Read below.
    ''' </summary>
    Public Shared Sub Deserialize(ByVal reader As XmlReader, ByVal Equipment As BaseEquipment)
        Dim count As Integer = 0
        While Not reader.EOF
            Select Case reader.NodeType
                Case XmlNodeType.Element
                    Select Case reader.Name.ToLower
                        Case "name"
                            ' Trace for <Name>B1</Name>: Read moves to the text "B1", the setter
                            ' stores it, the next Read moves to the end tag, and the Read after
                            ' the Select moves past it. An empty element is skipped but still
                            ' counts toward the four.
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then
                                    Equipment.Name = reader.Value
                                    reader.Read()
                                End If
                            End If
                            count += 1

                        Case "isvalid"
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then
                                    Equipment.IsValid = CBool(reader.Value)
                                    reader.Read()
                                End If
                            End If
                            count += 1

                        Case "equipmenttype", "baseequipmenttype"
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then
                                    ' Enum.Parse is case-sensitive and throws on a name that is
                                    ' not a BaseEquipmentType member.
                                    Equipment.EquipmentType = [Enum].Parse(GetType(BaseEquipmentType), reader.Value)
                                    reader.Read()
                                End If
                            End If
                            count += 1

                        Case "guid"
                            If Not reader.IsEmptyElement Then
                                reader.Read()
                                If reader.HasValue Then
                                    ' Visual Basic copies the out value back into the GUID
                                    ' property after the call; the Boolean result is ignored, so
                                    ' unparsable text does not throw.
                                    Guid.TryParse(reader.Value, Equipment.GUID)
                                    reader.Read()
                                End If
                            End If
                            count += 1

                        Case Else
                            Exit While
                    End Select
            End Select
            reader.Read()
            ' Stops as soon as the fourth known element is consumed, leaving the reader on the
            ' node after it for the derived class to continue reading.
            If count = 4 Then Exit While
        End While
    End Sub


    ''' <summary>
    ''' Uses the same name and type that Equals compares, so equal objects always hash alike.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Return _Name.GetHashCode Xor _EquipmentType.GetHashCode()
    End Function

    'Compare 2 equipments: Sort first the different equipment types and return 0 for equal type
    Public Function Compare(ByVal x As IEquipment, ByVal y As IEquipment) As Integer Implements IComparer(Of IEquipment).Compare
        ' Delegates to x's CompareTo, so a derived class's override decides the order; the state
        ' of the comparer instance is not used.
        Return x.CompareTo(y)      'use same method for overriding
    End Function

    ''' <summary>
    ''' Groups by type first, using the enum's underlying value, and sorts by name only within the
    ''' same type; for example two boilers B2 and B1 order as B1, B2.
    ''' </summary>
    Public Overridable Function CompareTo(ByVal other As IEquipment) As Integer Implements IComparable(Of IEquipment).CompareTo
        If _EquipmentType.Equals(other.EquipmentType) Then
            Return _Name.CompareTo(other.Name)
        Else
            Return _EquipmentType.CompareTo(other.EquipmentType)
        End If
    End Function

    ''' <summary>
    ''' Unlike the IEquipment overload, this one compares names only and ignores the type, and it
    ''' places any argument that is not a BaseEquipment, including Nothing, after this object.
    ''' </summary>
    Public Overridable Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim pe As BaseEquipment = TryCast(obj, BaseEquipment)
        If pe Is Nothing Then Return -1
        Return Name.CompareTo(pe.Name)
    End Function

    ''' <summary>
    ''' Goes through the setters, so each field that actually changes raises PropertyChanged unless
    ''' IsUpdating is set. The GUID is copied too, so the target takes on the source's identity.
    ''' Returns False with nothing changed when the source is not a BaseEquipment.
    ''' </summary>
    Public Overridable Function CopyObjectProperties(ByVal otherObject As Object) As Boolean Implements IEquipment.CopyObjectProperties
        Dim other = TryCast(otherObject, BaseEquipment)
        If other Is Nothing Then Return False
        Name = other.Name
        GUID = other.GUID
        IsValid = other.IsValid
        EquipmentType = other.EquipmentType
        Return True

    End Function

    ''' <summary>
    ''' Notify any object observing to start viewing updated properties
    ''' </summary>
    ''' <param name="info"></param>
    ''' <remarks></remarks>
    Protected Sub NotifyPropertyChanged(ByVal info As String)
        If IsUpdating Then Exit Sub
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
    End Sub
    ''' <summary>
    ''' Lets callers holding only an IPropertyChanged reference raise the event through the
    ''' protected method, with the same IsUpdating check.
    ''' </summary>
    Private Sub IPropertyChanged_NotifyPropertyChanged(ByVal info As String) Implements IPropertyChanged.NotifyPropertyChanged
        Me.NotifyPropertyChanged(info)
    End Sub
    ''' <summary>
    ''' Suitable as a handler on nested objects: it re-raises their change as this object's, under
    ''' the same property name.
    ''' </summary>
    Public Overridable Sub OnPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        NotifyPropertyChanged(e.PropertyName)
    End Sub

    'Set disposing to True when called explicitly or else to False.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

        ' Subscribers are dropped only on an explicit Dispose; in every case the flag is then set
        ' so later calls do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                ' Dispose all managed resources.
                PropertyChangedEvent = Nothing
            End If
        End If
        Me.disposedValue = True

    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code. Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


End Class

''' <summary>
''' The XmlInclude attributes let XmlSerializer recognise these derived list types where a
''' BaseEquipmentList is declared.
''' </summary>
<Serializable(), XmlInclude(GetType(Refrigeration.RefrigerationEquipments)),
XmlInclude(GetType(Compression.CompressionEquipments)), XmlInclude(GetType(Compression.Compressor)),
XmlInclude(GetType(HeatExchange.Stream.HeatRecoveryStreams)), CLSCompliant(True)>
Public Class BaseEquipmentList
    Inherits BaseList(Of BaseEquipment)

    ''' <summary>
    ''' List of equipments
    ''' </summary>
    ''' <remarks></remarks>
    Default Public Property ItemO(ByVal index As Integer) As Object
        Get
            ' Untyped indexer over the base typed Item; a value that is set must be a
            ' BaseEquipment for the assignment to succeed.
            Return Item(index)
        End Get
        Set(ByVal value As Object)
            Item(index) = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal list As List(Of BaseEquipment))
        MyBase.New(list)
    End Sub

    ''' <summary>
    ''' Make a copy of list of equipments
    ''' </summary>
    ''' <param name="Other"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Other As BaseEquipmentList)
        ' A Nothing source gives an empty list. Each item is cloned and the Object result goes
        ' through Add(Object), so the new list holds no objects shared with the source.
        If Other Is Nothing Then Exit Sub
        For Each Itm As BaseEquipment In Other
            Add(Itm.Clone)
        Next
    End Sub

    Public Overloads Sub Insert(ByVal index As Integer, ByVal item As BaseEquipment)
        MyBase.Insert(index, item)
    End Sub

    ''' <summary>
    ''' The Object overloads of Insert, Add, Remove, Contains and IndexOf cast with CType, so an
    ''' argument of another type throws InvalidCastException, while Nothing passes through as
    ''' Nothing.
    ''' </summary>
    Public Overloads Sub Insert(ByVal index As Integer, ByVal Item As Object)
        Insert(index, CType(Item, BaseEquipment))
    End Sub

    Public Overloads Sub Add(ByVal Item As BaseEquipment)
        MyBase.Add(Item)
    End Sub
    Public Overloads Sub Add(ByVal Item As Object)
        Add(CType(Item, BaseEquipment))
    End Sub

    ''' <summary>
    ''' Lists are equal when they have the same count and every name here appears, case-sensitively,
    ''' in the other list. For example {A, A} against {A, B} gives True, since both A lookups
    ''' succeed.
    ''' </summary>
    Public Overrides Function Equals(other As Object) As Boolean
        If TypeOf other Is BaseEquipmentList Then
            Dim otherList As BaseEquipmentList = CType(other, BaseEquipmentList)

            If otherList Is Nothing Then Return False

            If Not marrList.Count.Equals(otherList.Count()) Then Return False

            For Each Itm As IEquipment In marrList
                If Not otherList.Contains(Itm.Name) Then Return False
            Next
            Return True
        End If
        Return False
    End Function

    Public Overloads Function Remove(ByVal item As BaseEquipment) As Boolean
        Return MyBase.Remove(item)
    End Function

    Public Overloads Function Remove(ByVal Item As Object) As Boolean
        Return Remove(CType(Item, BaseEquipment))
    End Function

    ''' <summary>
    ''' A case-sensitive linear scan by name; compare IndexOf(String), which ignores case.
    ''' </summary>
    Public Shared Overloads Function Contains(ByVal EquipmentList As IEnumerable(Of IEquipment), ByVal Name As String) As Boolean
        For Each EqT As IEquipment In EquipmentList
            If EqT.Name.Equals(Name) Then Return True
        Next
        Return False
    End Function

    Public Overloads Function Contains(ByVal Name As String) As Boolean
        Return Contains(marrList, Name)
    End Function

    Public Overloads Function Contains(ByVal Item As BaseEquipment) As Boolean
        Return MyBase.Contains(Item)
    End Function

    Public Overloads Function Contains(ByVal Item As Object) As Boolean
        Return Contains(CType(Item, BaseEquipment))
    End Function

    Public Overloads Function Contains(ByVal guid As System.Guid) As Boolean
        If (IndexOf(guid) = -1) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Linear scan returning the first position whose GUID matches, or -1; Contains(Guid) builds on
    ''' it.
    ''' </summary>
    Public Overloads Function IndexOf(ByVal guid As System.Guid) As Integer
        For i = 0 To marrList.Count - 1
            If marrList(i).GUID = guid Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public Overloads Function IndexOf(ByVal item As BaseEquipment) As Integer
        Return MyBase.IndexOf(item)
    End Function

    Public Overloads Function IndexOf(ByVal Item As Object) As Integer
        Return IndexOf(CType(Item, BaseEquipment))
    End Function


    ''' <summary>
    ''' Ignores case by lowering both sides, and skips empty slots and unnamed entries; Replace in
    ''' the generic list uses this lookup.
    ''' </summary>
    Public Overloads Function IndexOf(ByVal Name As String) As Integer
        For i = 0 To marrList.Count - 1
            If marrList(i) IsNot Nothing AndAlso marrList(i).Name IsNot Nothing AndAlso marrList(i).Name.ToLower.Equals(Name.ToLower) Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public Overloads Function Find(ByVal Name As String) As BaseEquipment
        Return CollectionSearching.
            Find(Of BaseEquipment)(Me, Name)

    End Function

    ''' <summary>
    ''' The equipments of one type in this list, as the models read them:
    ''' Equipments.Of(Of HeatRecoveryStream).GetEquipment(Name).
    ''' </summary>
    Public Function [Of](Of TEquipment As BaseEquipment)() As EquipmentsOfType(Of TEquipment)
        ' Each call returns a new lightweight view that keeps a reference to this list; nothing is
        ' copied.
        Return New EquipmentsOfType(Of TEquipment)(Me)
    End Function

    ''' <summary>
    ''' A view on the equipments of one type of a BaseEquipmentList (the list is read when asked, never copied).
    ''' </summary>
    Public Class EquipmentsOfType(Of TEquipment As BaseEquipment)
        Implements IEnumerable(Of TEquipment)

        ''' <summary>
        ''' Items are read from this list at each enumeration, so adds and removes made after the
        ''' view was created are seen.
        ''' </summary>
        Private ReadOnly mobjList As BaseEquipmentList

        Friend Sub New(ByVal List As BaseEquipmentList)
            mobjList = List
        End Sub

        ''' <summary>
        ''' The equipment of this type with this name (the case is ignored, as in Find), or Nothing.
        ''' </summary>
        Public Function GetEquipment(ByVal Name As String) As TEquipment
            ' Returns the first match in list order. A Nothing name gives Nothing rather than
            ' matching unnamed entries.
            If Name Is Nothing Then Return Nothing
            For Each objEquipment As TEquipment In Me
                If objEquipment.Name IsNot Nothing AndAlso String.Equals(objEquipment.Name, Name, StringComparison.OrdinalIgnoreCase) Then Return objEquipment
            Next
            Return Nothing
        End Function

        Public Function GetEnumerator() As IEnumerator(Of TEquipment) Implements IEnumerable(Of TEquipment).GetEnumerator
            ' OfType matches derived types as well and skips Nothing entries, so Of(Of
            ' RefrigerationEquipment) would also yield its subclasses.
            Return mobjList.OfType(Of TEquipment)().GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Function NameList() As List(Of String)
        Return CType(CollectionSearching.NameList(Of BaseEquipment)(Me), List(Of String))
    End Function

    ''' <summary>
    ''' Matches the exact runtime type only, so subclasses of the given type are excluded, unlike
    ''' the Of(Of T) view; Nothing entries are skipped.
    ''' </summary>
    Public Function NameList(ByVal EquipmentType As Type) As List(Of String)
        Dim objList As New List(Of String)
        For Each EqT As IEquipment In marrList
            If EqT IsNot Nothing Then
                If EqT.GetType.Equals(EquipmentType) Then objList.Add(EqT.Name)
            End If
        Next
        Return objList
    End Function

    ''' <summary>
    ''' Names become keys, so two items with the same name make Add throw ArgumentException; the
    ''' result is ordered by the default string comparer.
    ''' </summary>
    Public Function SortedNameList() As SortedList(Of String, String)

        Dim objList As New SortedList(Of String, String)

        For Each EqT As IEquipment In marrList
            If EqT IsNot Nothing Then
                objList.Add(EqT.Name, EqT.Name)
            End If
        Next

        Return objList
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Equals ignores order and matches names only by containment, so the count is the only
        ' part that equal lists always share.
        Return marrList.Count.GetHashCode
    End Function

    ''' <summary>
    ''' Same search as IndexOf(Guid) but returns the first matching item itself, or Nothing.
    ''' </summary>
    Public Overloads Function Find(id As Guid) As BaseEquipment

        For Each Equip As BaseEquipment In Me

            If Equip.GUID = id Then Return Equip

        Next

        Return Nothing
    End Function

End Class

<Serializable(), CLSCompliant(True)> Partial Public MustInherit Class BaseIEquipmentList(Of T As BaseEquipment)
    Inherits BaseEquipmentList
    Implements IList(Of T)


    ''' <summary>
    ''' Predicate for CleanUp: returning True removes the item.
    ''' </summary>
    Public Delegate Function FilterFunction(ByVal objT As T) As Boolean

    ''' <summary>
    ''' Only the first item is read, so a list whose first item is a boiler reports BOILER whatever
    ''' follows; an empty list reports NONE.
    ''' </summary>
    Public ReadOnly Property EquipmentType() As BaseEquipmentType
        Get
            If marrList.Count > 0 Then
                Return marrList(0).EquipmentType
            End If
            Return BaseEquipmentType.NONE
        End Get
    End Property

    Public Overloads ReadOnly Property Count() As Integer Implements System.Collections.Generic.ICollection(Of T).Count
        Get
            Return MyBase.Count()
        End Get
    End Property

    Public Overloads ReadOnly Property IsReadOnly() As Boolean Implements System.Collections.Generic.ICollection(Of T).IsReadOnly
        Get
            Return MyBase.IsReadOnly
        End Get
    End Property

    ''' <summary>
    ''' The getter casts the stored BaseEquipment to T and throws InvalidCastException if the
    ''' untyped Add or Insert overloads put some other equipment type at that index.
    ''' </summary>
    Default Public Shadows Property Item(ByVal index As Integer) As T Implements IList(Of T).Item
        Get
            Return CType(MyBase.Item(index), T)
        End Get
        Set(ByVal value As T)
            MyBase.Item(index) = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Adds the given objects one by one through Add(T), without cloning, so both lists share the
    ''' same items.
    ''' </summary>
    Public Sub New(ByVal list As List(Of T))
        For Each Equipment In list
            Add(Equipment)
        Next
    End Sub

    Public Overloads Sub Add(ByVal item As T) Implements System.Collections.Generic.ICollection(Of T).Add
        MyBase.Add(item)
    End Sub


    Public Overloads Sub RemoveAt(ByVal index As Integer) Implements System.Collections.Generic.IList(Of T).RemoveAt
        MyBase.RemoveAt(index)
    End Sub

    Public Overloads Sub CopyTo(ByVal array() As T, ByVal arrayIndex As Integer) Implements System.Collections.Generic.ICollection(Of T).CopyTo
        ' Copies nothing, instead of throwing, when the array is Nothing, the index is negative or
        ' the space is too small; for example a 5-slot array at index 3 has room for 2, so a
        ' 3-item list is not copied at all.
        If array Is Nothing OrElse arrayIndex < 0 OrElse array.Length - arrayIndex < marrList.Count Then Exit Sub
        For i As Integer = 0 To marrList.Count - 1
            array(arrayIndex + i) = CType(marrList(i), T)
        Next
    End Sub

    Public Overloads Sub Insert(ByVal index As Integer, ByVal item As T) Implements System.Collections.Generic.IList(Of T).Insert
        MyBase.Insert(index, item)
    End Sub

    Public Overloads Sub Clear() Implements System.Collections.Generic.ICollection(Of T).Clear
        MyBase.Clear()
    End Sub

    Public Overloads Function Contains(ByVal item As T) As Boolean Implements System.Collections.Generic.ICollection(Of T).Contains
        Return MyBase.Contains(item)
    End Function

    Public Overloads Function Contains(ByVal itemId As System.Guid) As Boolean
        Return MyBase.Contains(itemId)
    End Function

    Public Overloads Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of T) Implements System.Collections.Generic.IEnumerable(Of T).GetEnumerator
        Return MyBase.GetEnumerator()
    End Function

    Public Overloads Function IndexOf(ByVal item As T) As Integer Implements System.Collections.Generic.IList(Of T).IndexOf
        Return MyBase.IndexOf(item)
    End Function


    Public Overloads Function Remove(ByVal item As T) As Boolean Implements System.Collections.Generic.ICollection(Of T).Remove
        Return MyBase.Remove(item)
    End Function

    ''' <summary>
    ''' Finds the slot by case-insensitive name and puts the new item at the same position; when no
    ''' name matches it throws IndexOutOfRangeException with an English message from the language
    ''' resources.
    ''' </summary>
    Public Overloads Sub Replace(ByVal Name As String, ByVal NewItem As T)
        Dim index As Integer = MyBase.IndexOf(Name)
        If index > -1 Then
            Me(index) = NewItem
        Else
            Throw New IndexOutOfRangeException(LanguageResources.ResourcesUtil.GetString(991, LanguageResources.LanguageSelection.English))
        End If

    End Sub

    Public Overloads Sub CleanUp(ByVal func As FilterFunction)
        If func Is Nothing Then Exit Sub

        ' Walks from the end so removing index i never shifts an index still to be visited. For
        ' three items, index 2 is tested first, then 1, then 0. Removal goes straight to the
        ' underlying list, bypassing the Remove and RemoveAt overloads.
        For i As Integer = marrList.Count - 1 To 0 Step -1
            If func.Invoke(Me.Item(i)) Then
                marrList.RemoveAt(i)
            End If
        Next

    End Sub


End Class


End Namespace
