' Upgrades the XML text of a saved project, held in a seekable stream, in place and one controller
' section at a time. Each public entry point finds the byte offsets of a section's opening and
' closing tags by scanning the stream in blocks (GetModuleInformation). It then decodes the bytes
' between them (GetModuleString), runs a chain of string rewrites on that text, and splices the
' result back over the old section while moving every byte that follows it (SetModuleString). The
' rewrites wrap bare property values in a Value element followed by a unit denotation, rename
' property tags, turn stored enumeration text into parsed enumeration names, and swap specific
' values. Wrapping skips any property that already holds a Value element, so a second run leaves
' padded entries as they are. A rewrite can change the file's length, so each pass looks its
' section up again rather than reusing earlier offsets.
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.IO
Imports System.Text
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Module FileInspectionModule
    ''' <summary>
    ''' Its presence inside a property, checked by ReplaceModuleCollection and
    ''' ReplaceCollectionContent, marks that property as already converted. ReplaceCollection passes
    ''' this same prefix on every route, so every padded value starts with it.
    ''' </summary>
    Private Const PADDING_PREFIX As String = "<Value>"
    ''' <summary>
    ''' Each suffix closes the Value element opened by the prefix and adds a CurrentUnitDenotation.
    ''' For example "&lt;Tin&gt;25&lt;/Tin&gt;" becomes
    ''' "&lt;Tin&gt;&lt;Value&gt;25&lt;/Value&gt;&lt;CurrentUnitDenotation&gt;Celsius&lt;/CurrentUnitDenotation&gt;&lt;/Tin&gt;".
    ''' The number itself is copied as it stands; only the unit label is added.
    ''' </summary>
    Private Const TEMPERATURE_PADDING_SUFFIX_CELSIUS As String = "</Value><CurrentUnitDenotation>Celsius</CurrentUnitDenotation>"
    Private Const TEMPERATURE_PADDING_SUFFIX_FAHRENHEIT As String = "</Value><CurrentUnitDenotation>Fahrenheit</CurrentUnitDenotation>"
    Private Const TEMPERATURE_PADDING_SUFFIX_KELVIN As String = "</Value><CurrentUnitDenotation>Kelvin</CurrentUnitDenotation>"
    Private Const STEAMPRODUCTION_PADDING_SUFFIX As String = "</Value><CurrentUnitDenotation>MetricTonPerHours</CurrentUnitDenotation>"
    Private Const PRESSION_PADDING_SUFFIX_KILOPASCAL As String = "</Value><CurrentUnitDenotation>kilo Pascals</CurrentUnitDenotation>"
    Private Const PRESSION_PADDING_SUFFIX_KILOPASCALG As String = "</Value><CurrentUnitDenotation>Kilo pascal gauge</CurrentUnitDenotation>"
    Private Const PRESSION_PADDING_SUFFIX_PASCAL As String = "</Value><CurrentUnitDenotation>Pascals</CurrentUnitDenotation>"
    Private Const PRESSION_PADDING_SUFFIX_PASCALG As String = "</Value><CurrentUnitDenotation>Pascal gauge</CurrentUnitDenotation>"
    Private Const PRESSION_PADDING_SUFFIX_PSI As String = "</Value><CurrentUnitDenotation>Pounds per square inches</CurrentUnitDenotation>"
    Private Const PRESSION_PADDING_SUFFIX_PSIG As String = "</Value><CurrentUnitDenotation>Pounds per square inches gauge</CurrentUnitDenotation>"
    Private Const PRESSION_PADDING_SUFFIX_ATM As String = "</Value><CurrentUnitDenotation>Atmosphere</CurrentUnitDenotation>"
    Private Const PRESSION_PADDING_SUFFIX_BAR As String = "</Value><CurrentUnitDenotation>Bar</CurrentUnitDenotation>"
    Private Const PRESSION_PADDING_SUFFIX_BARG As String = "</Value><CurrentUnitDenotation>Bar gauge</CurrentUnitDenotation>"
    Private Const ENERGYLOAD_PADDING_SUFFIX_HP As String = "</Value><CurrentUnitDenotation>Horse power</CurrentUnitDenotation>"
    Private Const ENERGYLOAD_PADDING_SUFFIX_KW As String = "</Value><CurrentUnitDenotation>kilowatt</CurrentUnitDenotation>"
    Private Const ENERGYLOAD_PADDING_SUFFIX_TR As String = "</Value><CurrentUnitDenotation>Ton of refrigeration</CurrentUnitDenotation>"
    Private Const SPECIFICHEAT_PADDING_SUFFIX_KILOJOULEPERKILOGRAMCELSIUS As String = "</Value><CurrentUnitDenotation>KiloJoule per kilogram celsius</CurrentUnitDenotation>"
    Private Const POWERENERGY_PADDING_SUFFIX_KW As String = "</Value><CurrentUnitDenotation>kilowatt</CurrentUnitDenotation>"
    Private Const MASSFLOW_PADDING_SUFFIX_KILOPERMINUTE As String = "</Value><CurrentUnitDenotation>KiloPerMinute</CurrentUnitDenotation>"
    ''' <summary>
    ''' The three flow suffixes also append a Density element with a fixed value in
    ''' KiloPerCubicMeter. They differ only in the flow unit denotation written before it.
    ''' </summary>
    Private Const MASSVOLUMEFLOW_PADDING_SUFFIX_KILOPERMINUTE As String = "</Value><CurrentUnitDenotation>KiloPerMinute</CurrentUnitDenotation><Density><Value>950.541657641245</Value><CurrentUnitDenotation>KiloPerCubicMeter</CurrentUnitDenotation></Density>"
    Private Const MASSVOLUMEFLOW_PADDING_SUFFIX_CFM As String = "</Value><CurrentUnitDenotation>Cubic feet minute</CurrentUnitDenotation><Density><Value>950.541657641245</Value><CurrentUnitDenotation>KiloPerCubicMeter</CurrentUnitDenotation></Density>"
    Private Const MASSVOLUMEFLOW_PADDING_SUFFIX_ACFM As String = "</Value><CurrentUnitDenotation>Atmospheric cubic feet minute</CurrentUnitDenotation><Density><Value>950.541657641245</Value><CurrentUnitDenotation>KiloPerCubicMeter</CurrentUnitDenotation></Density>"
    Private Const SpecificConsumptionRefrigeration_PADDING_SUFFIX_BHP_PER_TR As String = "</Value><CurrentUnitDenotation>Break horse power per ton of refrigeration</CurrentUnitDenotation>"
    ''' <summary>
    ''' Locates one controller section of the stream by byte offset. StartAddress points at the
    ''' first character of the opening tag and EndAddress at the "&lt;" of the closing tag; -1 in
    ''' either means that tag was not found.
    ''' </summary>
    Structure ModuleStreamInfo
        Dim StartAddress As Integer
        Dim EndAddress As Integer
        Dim ModuleSelect As enumModuleType
        ''' <summary>
        ''' Used before a search: both addresses start at -1, so IsBothAddressFound stays False
        ''' until GetModuleInformation fills them in.
        ''' </summary>
        Public Sub New(ModuleSelection As enumModuleType)
            ModuleSelect = ModuleSelection
            StartAddress = -1
            EndAddress = -1
        End Sub
        Public Sub New(ModuleSelection As enumModuleType, StartAddress As Integer, EndAddress As Integer)
            ModuleSelect = ModuleSelection
            Me.StartAddress = StartAddress
            Me.EndAddress = EndAddress
        End Sub
        ''' <summary>
        ''' Also requires the module type to map to a tag; any type other than the six listed maps
        ''' to an empty tag. The entry points in this module test IsBothAddressFound instead.
        ''' </summary>
        Public ReadOnly Property IsValid() As Boolean
            Get
                Return IsBothAddressFound() And Not StartingTag.Equals("")
            End Get
        End Property
        Public ReadOnly Property IsBothAddressFound() As Boolean
            Get
                ' An offset of 0 counts as found, since a tag may sit at the very start of the
                ' stream.
                Return StartAddress >= 0 And EndAddress >= 0
            End Get
        End Property
        ''' <summary>
        ''' The tag is left open, with no "&gt;", so it also matches an opening tag that carries
        ''' attributes after the element name.
        ''' </summary>
        Public ReadOnly Property StartingTag As String
            Get
                Select Case ModuleSelect
                    Case enumModuleType.Boiler
                        Return "<BoilerController"
                    Case enumModuleType.CompressedAir
                        Return "<CompressedAirController"
                    Case enumModuleType.Refrigeration
                        Return "<RefrigerationController"
                    Case enumModuleType.ProcessStream
                        Return "<ProcessStreamController"
                    Case enumModuleType.AnalyseGlobale
                        Return "<ModuleGlobalController"
                    Case enumModuleType.ThermalExchanger
                        Return "<ThermalEquipmentController"
                    Case Else
                        Return ""
                End Select

            End Get
        End Property
        ''' <summary>
        ''' This tag also lacks "&gt;", so EndAddress marks the "&lt;" of the closing tag.
        ''' GetModuleString keeps that "&lt;" as the last byte of the section, and SetModuleString
        ''' writes the rest of the file starting just after it.
        ''' </summary>
        Public ReadOnly Property EndTag As String
            Get
                Select Case ModuleSelect
                    Case enumModuleType.Boiler
                        Return "</BoilerController"
                    Case enumModuleType.CompressedAir
                        Return "</CompressedAirController"
                    Case enumModuleType.Refrigeration
                        Return "</RefrigerationController"
                    Case enumModuleType.ProcessStream
                        Return "</ProcessStreamController"
                    Case enumModuleType.AnalyseGlobale
                        Return "</ModuleGlobalController"
                    Case enumModuleType.ThermalExchanger
                        Return "</ThermalEquipmentController"
                    Case Else
                        Return ""
                End Select

            End Get
        End Property
    End Structure
    ''' <summary>
    ''' Scans the stream from its start in blocks of at most 1030 bytes and records the first offset
    ''' of each of the section's two tags. For Boiler the EndTag "&lt;/BoilerController" has 18
    ''' characters, so blocks start at 0, 1012, 2024 and so on. The scan stops as soon as both tags
    ''' are found or Read returns nothing. A stream that cannot seek comes back with both addresses
    ''' at -1, which the callers treat as not found.
    ''' </summary>
    Private Function GetModuleInformation(ModuleName As enumModuleType, Stream As Stream) As ModuleStreamInfo
        ' CInt throws OverflowException for a stream longer than Integer.MaxValue bytes. An empty
        ' stream gives a block size of 0, so the first Read returns 0 and both addresses stay at
        ' -1.
        Dim ModuleBlockSize As Integer = Math.Min(CInt(Stream.Length), 1030)
        ' The array has ModuleBlockSize + 1 elements, but Read is only ever asked for
        ' ModuleBlockSize bytes, so the last element stays zero.
        Dim ByteArray(ModuleBlockSize) As Byte
        Dim ReadSize As Integer = 0
        Dim ModuleString As String = ""
        Dim ModuleLimits As New ModuleStreamInfo(ModuleName)
        ' ReadStart is the stream offset of the current block. The first Read uses it as the array
        ' offset while it is still 0.
        Dim ReadStart As Integer = 0
        If Stream.CanSeek Then
            Stream.Seek(0, SeekOrigin.Begin)
            ReadSize = Stream.Read(ByteArray, ReadStart, ModuleBlockSize)
            ' A Read that returns 0 means the end of the stream, and any tag still unfound keeps
            ' -1.
            Do Until ReadSize <= 0
                ModuleString = UtilModule.ByteArrayToString(ByteArray)
                ' The address is the block offset plus the character index in the decoded
                ' block, so it equals the byte offset only while each byte decodes to one
                ' character. Example: a tag at index 200 of a block read from offset 2000
                ' gives 2000 + 200 = 2200.
                If ModuleLimits.StartAddress < 0 Then If ModuleString.Contains(ModuleLimits.StartingTag) Then ModuleLimits.StartAddress = ReadStart + ModuleString.IndexOf(ModuleLimits.StartingTag)
                ' Each tag is recorded once, from the first block that contains it; later blocks
                ' skip the search for a tag already found.
                If ModuleLimits.EndAddress < 0 Then If ModuleString.Contains(ModuleLimits.EndTag) Then ModuleLimits.EndAddress = ReadStart + ModuleString.IndexOf(ModuleLimits.EndTag)
                ' Leaving here leaves the stream position after the last block read;
                ' GetModuleString seeks to StartAddress before it reads, so the position does not
                ' matter.
                If ModuleLimits.IsBothAddressFound Then Exit Do
                ' Consecutive blocks overlap by the closing-tag length, so a tag that crosses
                ' a block boundary is still found whole in the next block.
                ReadStart += Math.Max(ModuleBlockSize - ModuleLimits.EndTag.Length, 1)
                ' Reading restarts at the new offset rather than continuing where the last Read
                ' stopped, so the overlapping bytes are read a second time.
                Stream.Seek(ReadStart, SeekOrigin.Begin)
                ReadSize = Stream.Read(ByteArray, 0, ModuleBlockSize)
            Loop
        End If
        Return ModuleLimits
    End Function
    ''' <summary>
    ''' Reads the bytes from the opening tag through the "&lt;" of the closing tag and decodes them.
    ''' Example: StartAddress 100 and EndAddress 599 give 599 - 100 + 1 = 500 bytes. The string
    ''' holds that text ending in "&lt;", followed by one NUL character from the extra zero byte,
    ''' which SetModuleString later relies on.
    ''' </summary>
    Private Function GetModuleString(ModuleCode As ModuleStreamInfo, Stream As Stream) As String
        Dim ModuleSize As Integer = ModuleCode.EndAddress - ModuleCode.StartAddress + 1
        Dim StringResult As String = ""
        ' A closing tag found before the opening tag gives a size of 0 or less, and the section
        ' comes back as an empty string.
        If ModuleSize <= 0 Then Return ""
        ' The array declared with upper bound ModuleSize holds one byte more than is read.
        ' Read leaves that byte at zero, and it is decoded along with the section.
        Dim ByteArray(ModuleSize) As Byte
        If Stream.CanSeek Then
            Stream.Seek(ModuleCode.StartAddress, SeekOrigin.Begin)
            Stream.Read(ByteArray, 0, ModuleSize)
            ' The section is decoded as UTF-8, the encoding the project file is written and read
            ' in, so text outside ASCII comes through whole.
            StringResult = New UTF8Encoding().GetString(ByteArray)
        End If
        Stream.Flush()
        Return StringResult
    End Function
    ''' <summary>
    ''' Encodes with UTF-8, matching the decoding in GetModuleString. SetModuleString therefore gets
    ''' the exact number of bytes the rewritten section will occupy in the stream.
    ''' </summary>
    Public Function StringToByteArray(Value As String) As Byte()
        Dim EncodingInstance As New UTF8Encoding()
        Return EncodingInstance.GetBytes(Value)
    End Function
    ''' <summary>
    ''' Writes the rewritten section over the old one and moves the rest of the file so it follows
    ''' directly, growing or shrinking the stream as needed. It reads everything after EndAddress
    ''' into memory, writes the new section from StartAddress, writes the saved tail and then cuts
    ''' the stream at the end of that tail. The seek before the tail is written assumes the string
    ''' ends with the NUL that GetModuleString appends.
    ''' </summary>
    Private Sub SetModuleString(ModuleCode As ModuleStreamInfo, Stream As Stream, ModuleString As String)
        ' The tail starts one byte after EndAddress, just past the "<" kept in the section.
        ' Example: Length 1000 and EndAddress 599 give 1000 - 599 + 1 = 402 here, while the bytes
        ' 600 to 999 number 400. Read stops at the end of the stream, so ReadSize holds the 400
        ' actually read.
        Dim OldModuleSize As Integer = CInt(Stream.Length) - ModuleCode.EndAddress + 1
        ' An EndAddress lying beyond the end of the stream leaves nothing to move, and the stream
        ' is left as it was.
        If OldModuleSize <= 0 Then Exit Sub
        Dim ByteArray(OldModuleSize) As Byte

        ' The section is encoded before anything is written, so its byte count is known before the
        ' tail is moved.
        Dim StringByteArray() As Byte = StringToByteArray(ModuleString)
        Dim NewModuleSize As Integer = StringByteArray.Length
        Dim ReadSize As Integer = -1
        If Stream.CanSeek Then
            Stream.Seek(ModuleCode.EndAddress + 1, SeekOrigin.Begin) 'Move to end of module
            ReadSize = Stream.Read(ByteArray, 0, OldModuleSize) 'Read from end of module to end of stream, keeping other module inchanged
            If ReadSize > 0 Then
                Dim VerifString As String = UtilModule.ByteArrayToString(ByteArray)
            End If
            Stream.Seek(ModuleCode.StartAddress, SeekOrigin.Begin) 'Move to start of module
            ' Exactly the section's UTF-8 bytes are written; a character outside ASCII takes
            ' more than one byte, so NewModuleSize counts bytes, not characters.
            Stream.Write(StringByteArray, 0, NewModuleSize) 'Erase module
            ' Steps back one byte so that the tail overwrites the trailing NUL of the section
            ' string. Example: a 500-byte section plus its NUL encodes to 501 bytes written from
            ' offset 100. The tail is then written from 100 + 501 - 1 = 600, right after the kept
            ' "<", so "<" and "/BoilerController..." join up again.
            Stream.Seek(ModuleCode.StartAddress + NewModuleSize - 1, SeekOrigin.Begin)
            Stream.Write(ByteArray, 0, ReadSize)
            ' Cutting the stream at the position after the tail drops leftover bytes when the new
            ' section is shorter than the old one. When the new section is longer, the writes have
            ' already extended the stream.
            Stream.SetLength(Stream.Position)
        End If
        Stream.Flush()
    End Sub
    ''' <summary>
    ''' Pads the boiler section's values with unit denotations and changes one estimation method
    ''' value. Nothing happens if either tag is missing or the stream cannot seek, since both cases
    ''' leave an address at -1.
    ''' </summary>
    Public Sub ReplaceBoilerUnits(Stream As Stream)
        Dim ModuleInfo As ModuleStreamInfo = GetModuleInformation(enumModuleType.Boiler, Stream)
        Dim ModuleString As String
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = UpdateBoilerString(ModuleString)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            ' Leaves the stream at its start for whatever reads it next.
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If
    End Sub
    ''' <summary>
    ''' Runs the same locate, read, rewrite and write sequence on the thermal equipment section,
    ''' where a by-product category of Solid becomes SolidLiquid.
    ''' </summary>
    Public Sub ReplaceFurnaceByProductCategory(Stream As Stream)
        Dim ModuleInfo As ModuleStreamInfo = GetModuleInformation(enumModuleType.ThermalExchanger, Stream)
        Dim ModuleString As String
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = UpdateFurnaceByProductString(ModuleString)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If
    End Sub
    ''' <summary>
    ''' Swaps one division name between its French and English texts in the process stream section.
    ''' ReplaceMixWithCondensate shows which way each value of the flag runs.
    ''' </summary>
    Public Sub TranslateMixWithCondensate(Stream As Stream, EnglishToFrench As Boolean)
        Dim ModuleInfo As ModuleStreamInfo = GetModuleInformation(enumModuleType.ProcessStream, Stream)
        Dim ModuleString As String
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = ReplaceMixWithCondensate(ModuleString, EnglishToFrench)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If
    End Sub
    ''' <summary>
    ''' Pads units in five sections in turn: process streams, boiler, refrigeration, compressed air
    ''' and global analysis. Each rewrite can change the file length and shift every later byte, so
    ''' each section's offsets are found by a fresh scan instead of being taken from an earlier one.
    ''' </summary>
    Public Sub ReplaceStreamAndHeatRecoveryUnits(Stream As Stream)
        Dim ModuleInfo As ModuleStreamInfo = GetModuleInformation(enumModuleType.ProcessStream, Stream)
        Dim ModuleString As String
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = Upgrade4StreamUnits(ModuleString)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If

        ModuleInfo = GetModuleInformation(enumModuleType.Boiler, Stream)
        ' Each later module in this chain is processed whether or not the modules before it
        ' were found.
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = Upgrade4BoilerUnits(ModuleString)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If

        ' Refrigeration and compressed air receive only heat exchanger padding here. The
        ' compressor property padding is done by ReplaceRefrigerationUnits and
        ' ReplaceCompressedAirUnits.
        ModuleInfo = GetModuleInformation(enumModuleType.Refrigeration, Stream)
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = Upgrade4RefrigerationSystem(ModuleString)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If

        ModuleInfo = GetModuleInformation(enumModuleType.CompressedAir, Stream)
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = Upgrade4CompressedAir(ModuleString)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If

        ' Global analysis runs last, and its padding covers the whole section whatever collection
        ' names Upgrade4AnalyseGlobaleUnits passes.
        ModuleInfo = GetModuleInformation(enumModuleType.AnalyseGlobale, Stream)
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = Upgrade4AnalyseGlobaleUnits(ModuleString)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If
    End Sub
    Public Sub ReplaceRefrigerationUnits(Stream As Stream)
        Dim ModuleInfo As ModuleStreamInfo = GetModuleInformation(enumModuleType.Refrigeration, Stream)
        Dim ModuleString As String
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = UpdateRefrigerationString(ModuleString)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If
    End Sub
    Public Sub ReplaceCompressedAirUnits(Stream As Stream)
        Dim ModuleInfo As ModuleStreamInfo = GetModuleInformation(enumModuleType.CompressedAir, Stream)
        Dim ModuleString As String
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = UpdateCompressedAirString(ModuleString)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If
    End Sub
    ''' <summary>
    ''' Pads temperatures, duty, specific heat and flow rate in the process stream text. The
    ''' ProcessStream type routes to ReplaceAnalyseGlobaleCollection, which ignores the collection
    ''' tag and scans the whole text. The first five calls therefore already cover entries under
    ''' both BaseStreams and ProposedStreams, and the last five find those entries padded and leave
    ''' them.
    ''' </summary>
    Private Function Upgrade4StreamUnits(ProcessString As String) As String
        Return ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                 ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(ProcessString,
                                                                                                        "<InitialTemperature>", "<BaseStreams>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.ProcessStream),
                                                                                                        "<FinalTemperature>", "<BaseStreams>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.ProcessStream),
                                                                                                        "<Duty>", "<BaseStreams>", ENERGYLOAD_PADDING_SUFFIX_KW, enumModuleType.ProcessStream),
                                                                                                        "<SpecificHeat>", "<BaseStreams>", SPECIFICHEAT_PADDING_SUFFIX_KILOJOULEPERKILOGRAMCELSIUS, enumModuleType.ProcessStream),
                                                                                                        "<FlowRate>", "<BaseStreams>", MASSFLOW_PADDING_SUFFIX_KILOPERMINUTE, enumModuleType.ProcessStream),
                                                                                                        "<InitialTemperature>", "<ProposedStreams>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.ProcessStream),
                                                                                                        "<FinalTemperature>", "<ProposedStreams>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.ProcessStream),
                                                                                                        "<Duty>", "<ProposedStreams>", ENERGYLOAD_PADDING_SUFFIX_KW, enumModuleType.ProcessStream),
                                                                                                        "<SpecificHeat>", "<ProposedStreams>", SPECIFICHEAT_PADDING_SUFFIX_KILOJOULEPERKILOGRAMCELSIUS, enumModuleType.ProcessStream),
                                                                                                        "<FlowRate>", "<ProposedStreams>", MASSFLOW_PADDING_SUFFIX_KILOPERMINUTE, enumModuleType.ProcessStream)
    End Function
    ''' <summary>
    ''' Pads heat exchanger loads and stream properties in the global analysis text. Every call
    ''' here, whether marked AnalyseGlobale or ProcessStream, reaches
    ''' ReplaceAnalyseGlobaleCollection and scans the whole text. A tag such as Duty is therefore
    ''' padded as kilowatt wherever it occurs, including under SelectedStreams and AllStreams, by
    ''' its first call, and the later Duty calls find nothing left to wrap.
    ''' </summary>
    Private Function Upgrade4AnalyseGlobaleUnits(AnalyseGlobalString As String) As String
        Return ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                 ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                 ReplaceCollection(ReplaceCollection(ReplaceCollection(AnalyseGlobalString,
                                                                            "<Duty>", "<HeatExchangers>", ENERGYLOAD_PADDING_SUFFIX_KW, enumModuleType.AnalyseGlobale),
                                                                            "<CrossPinch>", "<HeatExchangers>", ENERGYLOAD_PADDING_SUFFIX_KW, enumModuleType.AnalyseGlobale),
                                                                            "<MatchPenalty>", "<HeatExchangers>", ENERGYLOAD_PADDING_SUFFIX_KW, enumModuleType.AnalyseGlobale),
                                                                            "<InitialTemperature>", "<SelectedStreams>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.ProcessStream),
                                                                            "<FinalTemperature>", "<SelectedStreams>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.ProcessStream),
                                                                            "<Duty>", "<SelectedStreams>", ENERGYLOAD_PADDING_SUFFIX_KW, enumModuleType.ProcessStream),
                                                                            "<SpecificHeat>", "<SelectedStreams>", SPECIFICHEAT_PADDING_SUFFIX_KILOJOULEPERKILOGRAMCELSIUS, enumModuleType.ProcessStream),
                                                                            "<FlowRate>", "<SelectedStreams>", MASSFLOW_PADDING_SUFFIX_KILOPERMINUTE, enumModuleType.ProcessStream),
                                                                            "<InitialTemperature>", "<AllStreams>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.ProcessStream),
                                                                            "<FinalTemperature>", "<AllStreams>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.ProcessStream),
                                                                            "<Duty>", "<AllStreams>", ENERGYLOAD_PADDING_SUFFIX_KW, enumModuleType.ProcessStream),
                                                                            "<SpecificHeat>", "<AllStreams>", SPECIFICHEAT_PADDING_SUFFIX_KILOJOULEPERKILOGRAMCELSIUS, enumModuleType.ProcessStream),
                                                                            "<FlowRate>", "<AllStreams>", MASSFLOW_PADDING_SUFFIX_KILOPERMINUTE, enumModuleType.ProcessStream)
    End Function
    ''' <summary>
    ''' Pads specific heat and inlet and outlet temperatures in economizer and flash condenser
    ''' entries. Boiler routes to ReplaceBoilerCollection, which limits each call to the text
    ''' between the named collection tag and its closing tag.
    ''' </summary>
    Private Function Upgrade4BoilerUnits(BoilerString As String) As String
        Return ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                 ReplaceCollection(ReplaceCollection(ReplaceCollection(BoilerString,
                                                                                                        "<Cp>", "<Economizers>", SPECIFICHEAT_PADDING_SUFFIX_KILOJOULEPERKILOGRAMCELSIUS, enumModuleType.Boiler),
                                                                                                        "<Tin>", "<Economizers>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                        "<Tout>", "<Economizers>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                        "<Cp>", "<FlashCondensers>", SPECIFICHEAT_PADDING_SUFFIX_KILOJOULEPERKILOGRAMCELSIUS, enumModuleType.Boiler),
                                                                                                        "<Tin>", "<FlashCondensers>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                        "<Tout>", "<FlashCondensers>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler)
    End Function
    ''' <summary>
    ''' The collection here is the xsi:type value of a compressed air equipment entry, so only
    ''' entries of type CoolingSystem are padded.
    ''' </summary>
    Private Function Upgrade4CompressedAir(CompressedAirString As String) As String
        Return ReplaceCollection(ReplaceCollection(ReplaceCollection(CompressedAirString,
                                                                     "<Tin>", "CoolingSystem", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.CompressedAir),
                                                                     "<Tout>", "CoolingSystem", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.CompressedAir),
                                                                     "<Cp>", "CoolingSystem", SPECIFICHEAT_PADDING_SUFFIX_KILOJOULEPERKILOGRAMCELSIUS, enumModuleType.CompressedAir)
    End Function
    ''' <summary>
    ''' Pads specific heat for desuperheater, oil cooler, subcooler and supercharger entries, and
    ''' inlet and outlet temperatures for subcoolers and superchargers.
    ''' </summary>
    Private Function Upgrade4RefrigerationSystem(RefrigerationString As String) As String
        ' Type names must match the xsi:type attribute verbatim, which is the class name
        ' ("Oilcooler"). A name that differs leaves those entries unpadded.
        Return ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                 ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(RefrigerationString,
                                                                     "<Cp>", "Desuperheater", SPECIFICHEAT_PADDING_SUFFIX_KILOJOULEPERKILOGRAMCELSIUS, enumModuleType.Refrigeration),
                                                                     "<Cp>", "Oilcooler", SPECIFICHEAT_PADDING_SUFFIX_KILOJOULEPERKILOGRAMCELSIUS, enumModuleType.Refrigeration),
                                                                     "<Cp>", "Subcooler", SPECIFICHEAT_PADDING_SUFFIX_KILOJOULEPERKILOGRAMCELSIUS, enumModuleType.Refrigeration),
                                                                     "<Tin>", "Subcooler", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration),
                                                                     "<Tout>", "Subcooler", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration),
                                                                     "<Cp>", "Supercharger", SPECIFICHEAT_PADDING_SUFFIX_KILOJOULEPERKILOGRAMCELSIUS, enumModuleType.Refrigeration),
                                                                     "<Tin>", "Supercharger", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration),
                                                                     "<Tout>", "Supercharger", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration)
    End Function

#Region "Enumeration DATA VERSIONING"
    ''' <summary>
    ''' Rewrites stored refrigeration enumeration text as parsed enumeration names, using the same
    ''' locate, read, rewrite and write sequence as the unit passes.
    ''' </summary>
    Public Sub ReplaceRefrigerationEnums_v0400C(Stream As Stream)
        Dim ModuleInfo As ModuleStreamInfo = GetModuleInformation(enumModuleType.Refrigeration, Stream)
        Dim ModuleString As String
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = UpdateRefrigerationEnums_v0400C(ModuleString)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If
    End Sub
    ''' <summary>
    ''' Runs five passes, innermost first: compressor type, refrigerant, calculation method and oil
    ''' cooling for compressor entries, then calculation method for supercharger entries. Each pass
    ''' only changes the text between one property's tags, so running one pass does not change which
    ''' entries a later pass finds.
    ''' </summary>
    Private Function UpdateRefrigerationEnums_v0400C(RefrigerationString As String) As String
        Return UpdateRefri_Sup_CalculationMethodEnum_v0400C(UpdateRefri_Comp_OilCoolingEnum_v0400C(UpdateRefri_Comp_CalculationMethodEnum_v0400C(UpdateRefri_Comp_RefrigerantEnum_v0400C(UpdateRefri_Comp_CompressorCapacityEnum_v0400C(RefrigerationString)))))
    End Function
    ''' <summary>
    ''' Walks every compressor entry by searching for its opening tag from one past the previous
    ''' hit, then takes the text of the CompressorType element that follows it. That text is cut
    ''' out, converted as described below and inserted back at the same index. Entry starts found
    ''' afterwards lie beyond the edit, so a change in length does not lose them.
    ''' </summary>
    Private Function UpdateRefri_Comp_CompressorCapacityEnum_v0400C(RefrigerationString As String) As String
        Dim RefrigerationStringWork As String = RefrigerationString
        Dim StartCompressor As Integer = -1
        Dim StartCompressorCapacity As Integer = -1
        Dim EndCompressorCapacity As Integer
        Dim TemporaryEnumStringValue As String = ""

        Do
            ' The index begins at -1, so the first search starts at 0; starting one past the
            ' previous hit moves each later search forward.
            StartCompressor = RefrigerationStringWork.IndexOf("<EquipmentList xsi:type=""Compressor"">", StartCompressor + 1)
            If StartCompressor.Equals(-1) Then Exit Do
            ' The CompressorType element is taken as the first one after the entry's opening tag;
            ' the search is not bounded by that entry's closing tag.
            StartCompressorCapacity = RefrigerationStringWork.IndexOf("<CompressorType>", StartCompressor)
            EndCompressorCapacity = RefrigerationStringWork.IndexOf("</CompressorType>", StartCompressorCapacity)
            ' The length taken is the distance from the end of the opening tag to the closing tag.
            ' Example: "<CompressorType>" at 40 is 16 characters long, and a closing tag at 62
            ' gives the text starting at 56 with length 62 - 40 - 16 = 6.
            TemporaryEnumStringValue = RefrigerationStringWork.Substring(StartCompressorCapacity + ("<CompressorType>").Length, EndCompressorCapacity - StartCompressorCapacity - ("<CompressorType>").Length)
            ' Removing and then inserting at the same index keeps every offset before that index
            ' valid.
            RefrigerationStringWork = RefrigerationStringWork.Remove(StartCompressorCapacity + "<CompressorType>".Length, TemporaryEnumStringValue.Length)
            ' When the text parses to None, the original text is written back as it was.
            ' Otherwise it is replaced by the ToString name of the parsed value.
            If Not Parser.CompressorType.None = Parser.ParseCompressorType(TemporaryEnumStringValue) Then
                ' The parser is called a second time on the same text to get the value whose
                ' ToString name is written back.
                TemporaryEnumStringValue = Parser.ParseCompressorType(TemporaryEnumStringValue).ToString
            End If
            RefrigerationStringWork = RefrigerationStringWork.Insert(StartCompressorCapacity + "<CompressorType>".Length, TemporaryEnumStringValue)
        Loop Until StartCompressor.Equals(-1)
        Return RefrigerationStringWork
    End Function

    ''' <summary>
    ''' Same walk as the compressor type pass, applied to the Refrigerant element of each compressor
    ''' entry. Text that parses to Refrigerant.None is put back as it was.
    ''' </summary>
    Private Function UpdateRefri_Comp_RefrigerantEnum_v0400C(RefrigerationString As String) As String
        Dim RefrigerationStringWork As String = RefrigerationString
        Dim StartCompressor As Integer = -1
        Dim StartRefrigerant As Integer = -1
        Dim EndRefrigerant As Integer
        Dim TemporaryEnumStringValue As String = ""

        Do
            StartCompressor = RefrigerationStringWork.IndexOf("<EquipmentList xsi:type=""Compressor"">", StartCompressor + 1)
            If StartCompressor.Equals(-1) Then Exit Do
            StartRefrigerant = RefrigerationStringWork.IndexOf("<Refrigerant>", StartCompressor)
            EndRefrigerant = RefrigerationStringWork.IndexOf("</Refrigerant>", StartRefrigerant)
            TemporaryEnumStringValue = RefrigerationStringWork.Substring(StartRefrigerant + ("<Refrigerant>").Length, EndRefrigerant - StartRefrigerant - ("<Refrigerant>").Length)
            RefrigerationStringWork = RefrigerationStringWork.Remove(StartRefrigerant + "<Refrigerant>".Length, TemporaryEnumStringValue.Length)
            ' Both sides are compared as integers through CInt, so only the underlying values
            ' of Refrigerant.None and the parsed result count.
            If CInt(GalviNor.Physics.Refrigerants.Refrigerant.None) <> CInt(Parser.ParseRefrigerant(TemporaryEnumStringValue)) Then
                TemporaryEnumStringValue = Parser.ParseRefrigerant(TemporaryEnumStringValue).ToString
            End If
            RefrigerationStringWork = RefrigerationStringWork.Insert(StartRefrigerant + "<Refrigerant>".Length, TemporaryEnumStringValue)
        Loop Until StartCompressor.Equals(-1)
        Return RefrigerationStringWork
    End Function

    ''' <summary>
    ''' Same walk over compressor entries for CalculationMethod, using the efficiency calculation
    ''' parser. Superchargers have their own CalculationMethod pass with a different parser.
    ''' </summary>
    Private Function UpdateRefri_Comp_CalculationMethodEnum_v0400C(RefrigerationString As String) As String
        Dim RefrigerationStringWork As String = RefrigerationString
        Dim StartCompressor As Integer = -1
        Dim StartCalculationMethod As Integer = -1
        Dim EndCalculationMethod As Integer
        Dim TemporaryEnumStringValue As String = ""

        Do
            StartCompressor = RefrigerationStringWork.IndexOf("<EquipmentList xsi:type=""Compressor"">", StartCompressor + 1)
            If StartCompressor.Equals(-1) Then Exit Do
            StartCalculationMethod = RefrigerationStringWork.IndexOf("<CalculationMethod>", StartCompressor)
            EndCalculationMethod = RefrigerationStringWork.IndexOf("</CalculationMethod>", StartCalculationMethod)
            TemporaryEnumStringValue = RefrigerationStringWork.Substring(StartCalculationMethod + ("<CalculationMethod>").Length, EndCalculationMethod - StartCalculationMethod - ("<CalculationMethod>").Length)
            RefrigerationStringWork = RefrigerationStringWork.Remove(StartCalculationMethod + "<CalculationMethod>".Length, TemporaryEnumStringValue.Length)
            If Not Parser.CompressorEfficiencyCalculation.None = Parser.ParseCompressorEfficiencyCalculation(TemporaryEnumStringValue) Then
                TemporaryEnumStringValue = Parser.ParseCompressorEfficiencyCalculation(TemporaryEnumStringValue).ToString
            End If
            RefrigerationStringWork = RefrigerationStringWork.Insert(StartCalculationMethod + "<CalculationMethod>".Length, TemporaryEnumStringValue)
        Loop Until StartCompressor.Equals(-1)
        Return RefrigerationStringWork
    End Function

    ''' <summary>
    ''' Same walk for the Oil_Cooling element of compressor entries, using the oil cooling parser.
    ''' </summary>
    Private Function UpdateRefri_Comp_OilCoolingEnum_v0400C(RefrigerationString As String) As String
        Dim RefrigerationStringWork As String = RefrigerationString
        Dim StartCompressor As Integer = -1
        Dim StartOil_Cooling As Integer = -1
        Dim EndOil_Cooling As Integer
        Dim TemporaryEnumStringValue As String = ""

        Do
            StartCompressor = RefrigerationStringWork.IndexOf("<EquipmentList xsi:type=""Compressor"">", StartCompressor + 1)
            If StartCompressor.Equals(-1) Then Exit Do
            StartOil_Cooling = RefrigerationStringWork.IndexOf("<Oil_Cooling>", StartCompressor)
            EndOil_Cooling = RefrigerationStringWork.IndexOf("</Oil_Cooling>", StartOil_Cooling)
            TemporaryEnumStringValue = RefrigerationStringWork.Substring(StartOil_Cooling + ("<Oil_Cooling>").Length, EndOil_Cooling - StartOil_Cooling - ("<Oil_Cooling>").Length)  'enumOilCoolingType
            RefrigerationStringWork = RefrigerationStringWork.Remove(StartOil_Cooling + "<Oil_Cooling>".Length, TemporaryEnumStringValue.Length)
            If Not Parser.OilcoolingType.None = Parser.ParseOilcoolingType(TemporaryEnumStringValue) Then
                TemporaryEnumStringValue = Parser.ParseOilcoolingType(TemporaryEnumStringValue).ToString
            End If
            RefrigerationStringWork = RefrigerationStringWork.Insert(StartOil_Cooling + "<Oil_Cooling>".Length, TemporaryEnumStringValue)
        Loop Until StartCompressor.Equals(-1)
        Return RefrigerationStringWork
    End Function

    ''' <summary>
    ''' Same walk as the compressor passes but anchored on supercharger entries, so each
    ''' supercharger's CalculationMethod is parsed as a supercharger calculation method.
    ''' </summary>
    Private Function UpdateRefri_Sup_CalculationMethodEnum_v0400C(RefrigerationString As String) As String
        Dim RefrigerationStringWork As String = RefrigerationString
        Dim StartSupercharger As Integer = -1
        Dim StartCalculationMethod As Integer = -1
        Dim EndCalculationMethod As Integer
        Dim TemporaryEnumStringValue As String = ""

        Do
            StartSupercharger = RefrigerationStringWork.IndexOf("<EquipmentList xsi:type=""Supercharger"">", StartSupercharger + 1)
            If StartSupercharger.Equals(-1) Then Exit Do
            StartCalculationMethod = RefrigerationStringWork.IndexOf("<CalculationMethod>", StartSupercharger)
            EndCalculationMethod = RefrigerationStringWork.IndexOf("</CalculationMethod>", StartCalculationMethod)
            TemporaryEnumStringValue = RefrigerationStringWork.Substring(StartCalculationMethod + ("<CalculationMethod>").Length, EndCalculationMethod - StartCalculationMethod - ("<CalculationMethod>").Length)
            RefrigerationStringWork = RefrigerationStringWork.Remove(StartCalculationMethod + "<CalculationMethod>".Length, TemporaryEnumStringValue.Length)
            ' Here None is the result that keeps the text as it was.
            If Not Parser.SuperchargerCalculationMethod.None = Parser.ParseSuperchargerCalculationMethod(TemporaryEnumStringValue) Then
                TemporaryEnumStringValue = Parser.ParseSuperchargerCalculationMethod(TemporaryEnumStringValue).ToString
            End If
            RefrigerationStringWork = RefrigerationStringWork.Insert(StartCalculationMethod + "<CalculationMethod>".Length, TemporaryEnumStringValue)
        Loop Until StartSupercharger.Equals(-1)
        Return RefrigerationStringWork
    End Function

    ''' <summary>
    ''' Rewrites compressed air enumeration text in CompressorCompressedAir entries, with the same
    ''' locate, read, rewrite and write sequence as the refrigeration pass.
    ''' </summary>
    Public Sub ReplaceCompressedAirEnums_v0400C(Stream As Stream)
        Dim ModuleInfo As ModuleStreamInfo = GetModuleInformation(enumModuleType.CompressedAir, Stream)
        Dim ModuleString As String
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = UpdateCompressedairEnums_v0400C(ModuleString)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If
    End Sub


    ''' <summary>
    ''' Runs four passes, innermost first: Type_Compressor, ModulationStrategy, CalculationMethod
    ''' and GasType, all anchored on compressor entries of the compressed air equipment list.
    ''' </summary>
    Private Function UpdateCompressedairEnums_v0400C(CompressedAirString As String) As String
        Return UpdateCompAir_Comp_GasTypeEnum_v0400C(UpdateCompAir_Comp_CalculationMethodEnum_v0400C(UpdateCompAir_Comp_ModulationStrategyEnum_v0400C(UpdateCompAir_Comp_CompressorCapacityEnum_v0400C(CompressedAirString))))
    End Function

    ''' <summary>
    ''' Same cut, parse and reinsert walk as the refrigeration passes. Type_Compressor is parsed
    ''' with the same compressor type parser used for refrigeration compressors.
    ''' </summary>
    Private Function UpdateCompAir_Comp_CompressorCapacityEnum_v0400C(CompressedAirString As String) As String
        Dim StartCompressorCapacity As Integer = -1
        Dim StartType_Compressor As Integer = -1
        Dim EndType_Compressor As Integer
        Dim TemporaryItemStringValue As String = ""
        Do
            ' The parameter itself serves as the working string. Each Remove and Insert builds a
            ' new string that is assigned back to it, so the caller's string is not changed.
            StartCompressorCapacity = CompressedAirString.IndexOf("<CompressedAirEquipmentList xsi:type=""CompressorCompressedAir"">", StartCompressorCapacity + 1)
            If StartCompressorCapacity.Equals(-1) Then Exit Do
            StartType_Compressor = CompressedAirString.IndexOf("<Type_Compressor>", StartCompressorCapacity)
            EndType_Compressor = CompressedAirString.IndexOf("</Type_Compressor>", StartType_Compressor)
            TemporaryItemStringValue = CompressedAirString.Substring(StartType_Compressor + ("<Type_Compressor>").Length, EndType_Compressor - StartType_Compressor - ("<Type_Compressor>").Length)
            CompressedAirString = CompressedAirString.Remove(StartType_Compressor + "<Type_Compressor>".Length, TemporaryItemStringValue.Length)
            If Not Parser.CompressorType.None = Parser.ParseCompressorType(TemporaryItemStringValue) Then
                TemporaryItemStringValue = Parser.ParseCompressorType(TemporaryItemStringValue).ToString
            End If
            CompressedAirString = CompressedAirString.Insert(StartType_Compressor + "<Type_Compressor>".Length, TemporaryItemStringValue)
        Loop Until StartCompressorCapacity.Equals(-1)
        Return CompressedAirString
    End Function
    ''' <summary>
    ''' Walks the ModulationStrategy element of each compressor entry. The value that keeps the text
    ''' as it is here is ModulationStrategy.None, written without the Parser qualifier.
    ''' </summary>
    Private Function UpdateCompAir_Comp_ModulationStrategyEnum_v0400C(CompressedAirString As String) As String
        Dim StartCompressorCapacity As Integer = -1
        Dim StartModulationStrategy As Integer = -1
        Dim EndModulationStrategy As Integer
        Dim TemporaryItemStringValue As String = ""
        Do
            StartCompressorCapacity = CompressedAirString.IndexOf("<CompressedAirEquipmentList xsi:type=""CompressorCompressedAir"">", StartCompressorCapacity + 1)
            If StartCompressorCapacity.Equals(-1) Then Exit Do
            StartModulationStrategy = CompressedAirString.IndexOf("<ModulationStrategy>", StartCompressorCapacity)
            EndModulationStrategy = CompressedAirString.IndexOf("</ModulationStrategy>", StartModulationStrategy)
            TemporaryItemStringValue = CompressedAirString.Substring(StartModulationStrategy + ("<ModulationStrategy>").Length, EndModulationStrategy - StartModulationStrategy - ("<ModulationStrategy>").Length)
            CompressedAirString = CompressedAirString.Remove(StartModulationStrategy + "<ModulationStrategy>".Length, TemporaryItemStringValue.Length)
            If CInt(ModulationStrategy.None) <> CInt(Parser.ParseModulationStrategy(TemporaryItemStringValue)) Then
                TemporaryItemStringValue = Parser.ParseModulationStrategy(TemporaryItemStringValue).ToString
            End If
            CompressedAirString = CompressedAirString.Insert(StartModulationStrategy + "<ModulationStrategy>".Length, TemporaryItemStringValue)
        Loop Until StartCompressorCapacity.Equals(-1)
        Return CompressedAirString
    End Function

    ''' <summary>
    ''' CalculationMethod in compressed air entries goes through Parser.ParseCalculationMethod, not
    ''' the efficiency calculation parser used for refrigeration compressors.
    ''' </summary>
    Private Function UpdateCompAir_Comp_CalculationMethodEnum_v0400C(CompressedAirString As String) As String
        Dim StartCompressorCapacity As Integer = -1
        Dim StartCalculationMethod As Integer = -1
        Dim EndCalculationMethod As Integer
        Dim TemporaryItemStringValue As String = ""
        Do
            StartCompressorCapacity = CompressedAirString.IndexOf("<CompressedAirEquipmentList xsi:type=""CompressorCompressedAir"">", StartCompressorCapacity + 1)
            If StartCompressorCapacity.Equals(-1) Then Exit Do
            StartCalculationMethod = CompressedAirString.IndexOf("<CalculationMethod>", StartCompressorCapacity)
            EndCalculationMethod = CompressedAirString.IndexOf("</CalculationMethod>", StartCalculationMethod)
            TemporaryItemStringValue = CompressedAirString.Substring(StartCalculationMethod + ("<CalculationMethod>").Length, EndCalculationMethod - StartCalculationMethod - ("<CalculationMethod>").Length)
            CompressedAirString = CompressedAirString.Remove(StartCalculationMethod + "<CalculationMethod>".Length, TemporaryItemStringValue.Length)
            If Not Parser.CalculationMethod.None = Parser.ParseCalculationMethod(TemporaryItemStringValue) Then
                TemporaryItemStringValue = Parser.ParseCalculationMethod(TemporaryItemStringValue).ToString
            End If
            CompressedAirString = CompressedAirString.Insert(StartCalculationMethod + "<CalculationMethod>".Length, TemporaryItemStringValue)
        Loop Until StartCompressorCapacity.Equals(-1)
        Return CompressedAirString
    End Function

    ''' <summary>
    ''' GasType uses Parser.EnumGasType.None as its keep-as-is result, compared by integer value.
    ''' </summary>
    Private Function UpdateCompAir_Comp_GasTypeEnum_v0400C(CompressedAirString As String) As String
        Dim StartCompressorCapacity As Integer = -1
        Dim StartGasType As Integer = -1
        Dim EndGasType As Integer
        Dim TemporaryItemStringValue As String = ""
        Do
            StartCompressorCapacity = CompressedAirString.IndexOf("<CompressedAirEquipmentList xsi:type=""CompressorCompressedAir"">", StartCompressorCapacity + 1)
            If StartCompressorCapacity.Equals(-1) Then Exit Do
            StartGasType = CompressedAirString.IndexOf("<GasType>", StartCompressorCapacity)
            EndGasType = CompressedAirString.IndexOf("</GasType>", StartGasType)
            TemporaryItemStringValue = CompressedAirString.Substring(StartGasType + ("<GasType>").Length, EndGasType - StartGasType - ("<GasType>").Length)
            CompressedAirString = CompressedAirString.Remove(StartGasType + "<GasType>".Length, TemporaryItemStringValue.Length)
            If CInt(Parser.EnumGasType.None) <> CInt(Parser.ParseGasType(TemporaryItemStringValue)) Then
                TemporaryItemStringValue = Parser.ParseGasType(TemporaryItemStringValue).ToString
            End If
            CompressedAirString = CompressedAirString.Insert(StartGasType + "<GasType>".Length, TemporaryItemStringValue)
        Loop Until StartCompressorCapacity.Equals(-1)
        Return CompressedAirString
    End Function

    ''' <summary>
    ''' Pads DeltaT in the global analysis section, which is the section opened by the
    ''' ModuleGlobalController tag.
    ''' </summary>
    Public Sub ReplaceProcessHeatingAndCoolingUnits_v0400C(Stream As Stream)
        Dim ModuleInfo As ModuleStreamInfo = GetModuleInformation(enumModuleType.AnalyseGlobale, Stream)
        Dim ModuleString As String
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = UpdateProcessHeatingUnits_v0400C(ModuleString)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If
    End Sub

    Private Function UpdateProcessHeatingUnits_v0400C(ProcessHeatingString As String) As String
        ' The AnalyseGlobale route ignores the collection name, so every DeltaT element in the
        ' section is padded as Celsius unless it already holds a Value element.
        Return ReplaceCollection(ProcessHeatingString, "<DeltaT>", "ModuleGlobalController", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.AnalyseGlobale) 'Analyse Globale unit system selection option 
    End Function
#End Region


    ''' <summary>
    ''' Renames the fluid type value ProcessGasStream to ProcessGas inside ProcessStream elements of
    ''' the process stream section.
    ''' </summary>
    Public Sub ReplaceProcessStreamFluidType(Stream As Stream)
        Dim ModuleInfo As ModuleStreamInfo = GetModuleInformation(enumModuleType.ProcessStream, Stream)
        Dim ModuleString As String
        If ModuleInfo.IsBothAddressFound Then
            ModuleString = GetModuleString(ModuleInfo, Stream)
            ModuleString = UpdateProcessStream(ModuleString)
            SetModuleString(ModuleInfo, Stream, ModuleString)
            If Stream.CanSeek Then Stream.Seek(0, SeekOrigin.Begin)
        End If
    End Sub
    Private Function UpdateProcessStream(ProcessString As String) As String
        ' Only an exact, whole value is replaced: <FluidType>ProcessGasStream</FluidType> becomes
        ' <FluidType>ProcessGas</FluidType>. A value such as ProcessGasStreamX, or one already
        ' wrapped in a Value element, is left as it is.
        Return ReplaceCollectionContent(ProcessString, "<FluidType>", "<ProcessStream>", "ProcessGasStream", "ProcessGas")
    End Function
    ''' <summary>
    ''' When EnglishToFrench is True, the French text of the resource entry is sought and the
    ''' English text is written in its place. When it is False, the English text is sought and the
    ''' French text is written.
    ''' </summary>
    Private Function ReplaceMixWithCondensate(ProcessStreamString As String, EnglishToFrench As Boolean) As String
        Dim ProcessStreamWork As String = ProcessStreamString
        Dim DivisionCodeSeek As String
        Dim DivisionCodeReplacement As String

        If EnglishToFrench = True Then
            DivisionCodeSeek = ResourcesUtil.GetString(938, LanguageSelection.French)
            DivisionCodeReplacement = ResourcesUtil.GetString(938, LanguageSelection.English)
        Else
            DivisionCodeSeek = ResourcesUtil.GetString(938, LanguageSelection.English)
            DivisionCodeReplacement = ResourcesUtil.GetString(938, LanguageSelection.French)
        End If
        ' Changes only Name elements inside structDivision elements whose whole text equals the
        ' sought string.
        Return ReplaceCollectionContent(ProcessStreamWork, "<Name>", "<structDivision>", DivisionCodeSeek, DivisionCodeReplacement)
    End Function

    ''' <summary>
    ''' A plain replace over the whole section. The replacement text no longer contains the sought
    ''' string, so a second run changes nothing.
    ''' </summary>
    Private Function UpdateFurnaceByProductString(FurnaceString As String) As String
        Return FurnaceString.Replace("<ByProductCategory>Solid</ByProductCategory>", "<ByProductCategory>SolidLiquid</ByProductCategory>")
    End Function
    ''' <summary>
    ''' Pads temperatures, steam production, capacity, operating pressure and flash condenser flow
    ''' in the boiler collections, innermost call first. It then changes the flash condenser
    ''' estimation method from Quantitative to SteamFlowRate. Each padding call is limited to
    ''' sections opened by the named collection tag and closed by its matching closing tag. Flow is
    ''' padded with KiloPerMinute and a Density element.
    ''' </summary>
    Private Function UpdateBoilerString(BoilerString As String) As String
        ' String boilers
        Return ReplaceEnumEstimationMethod(ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                           ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                           ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                           ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(BoilerString,
                                                                                                                                              "<Temperature>", "<Deaerators>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                                                              "<InitialTemperature>", "<CombustionAirs>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                                                              "<FinalTemperature>", "<CombustionAirs>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                                                              "<TemperatureBeforeHeatRecovery>", "<Blowdowns>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                                                              "<BoilerFeedWaterFinalTemperature>", "<Boilers>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                                                              "<CombustionAirTemp>", "<Boilers>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                                                              "<FlueGasTempBeforeStdEcono>", "<Boilers>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                                                              "<FlueGasTempAfterStdEcono>", "<Boilers>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                                                              "<TemperatureBeforeFlash>", "<FlashCondensers>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                                                              "<ApproximativeFinalTemperature>", "<Feedwaters>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                                                              "<CondensateTemperature>", "<Feedwaters>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                                                              "<TemperatureBoilerRoomInlet>", "<Feedwaters>", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Boiler),
                                                                                                                                              "<SteamProduced>", "<Boilers>", STEAMPRODUCTION_PADDING_SUFFIX, enumModuleType.Boiler),
                                                                                                                                              "<Capacity>", "<Boilers>", STEAMPRODUCTION_PADDING_SUFFIX, enumModuleType.Boiler),
                                                                                                                                              "<OperatingPressure>", "<Boilers>", PRESSION_PADDING_SUFFIX_KILOPASCALG, enumModuleType.Boiler),
                                                                                                                                              "<Flow>", "<FlashCondensers>", MASSVOLUMEFLOW_PADDING_SUFFIX_KILOPERMINUTE, enumModuleType.Boiler),
                                                                                                                                              "<EstimationMethod>", "<FlashCondensers>") ' change back to english text

    End Function

    ''' <summary>
    ''' Renames two compressor tags before any padding, so the renamed CondenserPressure and
    ''' OilReturnTemperature elements are padded by the calls that follow. For superchargers,
    ''' CompressorDischPressure is renamed to DischargePressure just before the outermost call pads
    ''' DischargePressure. Every padding call selects entries by their xsi:type value, such as
    ''' Compressor or Subcooler, through ReplaceRefrigerationCollection.
    ''' </summary>
    Private Function UpdateRefrigerationString(RefrigerationString As String) As String
        'refrigeration replace units when open old version   Convert Pa to PSIG, Btu/lbm to kJ/kg℃ , lb/min  to kg/min.
        Return ReplaceCollection(ReplaceCollection(UpdateRefrigerationPropertyName(
                                 ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                 ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                 ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                 ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                 UpdateRefrigerationPropertyName(UpdateRefrigerationPropertyName(RefrigerationString,
                                                                                                                                               "<OilReturnTemp>", "<OilReturnTemperature>", "Compressor"),
                                                                                                                                               "<DischargedPress>", "<CondenserPressure>", "Compressor"),
                                                                                                                                               "<EvaporatorSuperheat>", "Compressor", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration),
                                                                                                                                               "<HeatIngress>", "Compressor", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration),
                                                                                                                                               "<DischargeTemperature>", "Compressor", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration),
                                                                                                                                               "<CondenserSubcooling>", "Compressor", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration),
                                                                                                                                               "<OilReturnTemperature>", "Compressor", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration),
                                                                                                                                               "<SuctionPressure>", "Compressor", PRESSION_PADDING_SUFFIX_PSIG, enumModuleType.Refrigeration),
                                                                                                                                               "<PaSuctionLosses>", "Compressor", PRESSION_PADDING_SUFFIX_PSI, enumModuleType.Refrigeration),
                                                                                                                                               "<CondenserPressure>", "Compressor", PRESSION_PADDING_SUFFIX_PSIG, enumModuleType.Refrigeration),
                                                                                                                                               "<PaDischLosses>", "Compressor", PRESSION_PADDING_SUFFIX_PSI, enumModuleType.Refrigeration),
                                                                                                                                               "<CompressorCapacity>", "Compressor", ENERGYLOAD_PADDING_SUFFIX_TR, enumModuleType.Refrigeration),
                                                                                                                                               "<MotorSize>", "Compressor", ENERGYLOAD_PADDING_SUFFIX_HP, enumModuleType.Refrigeration),
                                                                                                                                               "<Eff_Load>", "Compressor", SpecificConsumptionRefrigeration_PADDING_SUFFIX_BHP_PER_TR, enumModuleType.Refrigeration),
                                                                                                                                               "<DeltaTHX>", "Desuperheater", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration),
                                                                                                                                               "<DeltaTHX>", "Oilcooler", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration),
                                                                                                                                               "<DeltaTHX>", "Subcooler", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration),
                                                                                                                                               "<AssumeFinalRefrigerantTemperature>", "Subcooler", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration),
                                                                                                                                               "<CompressorDischPressure>", "<DischargePressure>", "Supercharger"),
                                                                                                                                               "<DeltaTHX>", "Supercharger", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.Refrigeration),
                                                                                                                                               "<DischargePressure>", "Supercharger", PRESSION_PADDING_SUFFIX_PSIG, enumModuleType.Refrigeration) ' Originally was  <CompressorDischPressure> however this doesn't exist in this release.

    End Function

    ''' <summary>
    ''' Renames the discharge pressure and oil return temperature tags of CompressorCompressedAir
    ''' entries first, so the renamed DischargePressure and OilReturnTemperature elements are padded
    ''' by the later calls. CoolingSystem entries receive the last two paddings.
    ''' </summary>
    Private Function UpdateCompressedAirString(CompressedAirString As String) As String
        'compressed_air     replace units when open old version Convert °F to °C, Btu/lbm to kJ/kg℃ , lb/min  to kg/min.
        Return ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                 ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                 ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(ReplaceCollection(
                                 UpdateCompressedAirPropertyName(UpdateCompressedAirPropertyName(CompressedAirString,
                                                                                                                                                                                                         "<CompressorDischargePressure>", "<DischargePressure>", "CompressorCompressedAir"),
                                                                                                                                                                                                         "<TemperatureOilReturn>", "<OilReturnTemperature>", "CompressorCompressedAir"),
                                                                                                                                                                                                         "<AmbiantAirTemperature>", "CompressorCompressedAir", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<TemperatureAfterIntercoolers>", "CompressorCompressedAir", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<CompressorDischargeTemperature>", "CompressorCompressedAir", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<OilReturnTemperature>", "CompressorCompressedAir", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<TemperatureAfterAftercooler>", "CompressorCompressedAir", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<DischargePressure>", "CompressorCompressedAir", PRESSION_PADDING_SUFFIX_PSIG, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<PressureDropInIntercooler>", "CompressorCompressedAir", PRESSION_PADDING_SUFFIX_PSI, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<InitialPressure>", "CompressorCompressedAir", PRESSION_PADDING_SUFFIX_PSIG, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<PressureDropInletFilter>", "CompressorCompressedAir", PRESSION_PADDING_SUFFIX_PSI, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<AirUsageReduction>", "CompressorCompressedAir", MASSVOLUMEFLOW_PADDING_SUFFIX_ACFM, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<AirLeakReduction>", "CompressorCompressedAir", MASSVOLUMEFLOW_PADDING_SUFFIX_ACFM, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<CompressorCapacity>", "CompressorCompressedAir", MASSVOLUMEFLOW_PADDING_SUFFIX_CFM, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<MotorSize>", "CompressorCompressedAir", ENERGYLOAD_PADDING_SUFFIX_HP, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<DeltaTHX>", "CoolingSystem", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.CompressedAir),
                                                                                                                                                                                                         "<CoolingWaterAirTemp>", "CoolingSystem", TEMPERATURE_PADDING_SUFFIX_CELSIUS, enumModuleType.CompressedAir)

    End Function
    ''' <summary>
    ''' Replaces one exact property value inside every occurrence of a collection element. For each
    ''' section, running from CollectionTag through its closing tag, it finds each PropertyTag,
    ''' compares the value before the property's closing tag with ValueSeek, and splices in
    ''' ValueReplacement. Properties holding a Value element are skipped, and when nothing matched
    ''' the input string itself is returned.
    ''' </summary>
    Private Function ReplaceCollectionContent(InputString As String, PropertyTag As String, CollectionTag As String, ValueSeek As String, ValueReplacement As String) As String
        Dim ProcessStreamWork As String = InputString
        Dim StartProcessStream As Integer = -1
        Dim EndProcessStream As Integer = -1
        ' Closing tags are built by inserting "/" after the leading "<", so "<ProcessStream>"
        ' gives "</ProcessStream>"; this expects opening tags that carry no attributes.
        Dim EndProcessStreamTag As String = "</" + CollectionTag.Substring(1)
        Dim EndFluidTypeTag As String = "</" + PropertyTag.Substring(1)
        Dim ModificationMade As Boolean = False

        StartProcessStream = ProcessStreamWork.IndexOf(CollectionTag)
        ' The first closing tag is searched from the start of the string, not from the opening
        ' tag.
        EndProcessStream = ProcessStreamWork.IndexOf(EndProcessStreamTag)
        Do While StartProcessStream > -1 And EndProcessStream > -1
            ' If that closing tag lies before the opening tag, this block is skipped. The search
            ' below then finds the same opening tag again and looks for the closing tag from
            ' there.
            If StartProcessStream > -1 And EndProcessStream > -1 And EndProcessStream > StartProcessStream Then
                EndProcessStream = EndProcessStream + EndProcessStreamTag.Length
                Dim ProcessStreamSection As String = ProcessStreamWork.Substring(StartProcessStream, EndProcessStream - StartProcessStream)
                Dim StartFluidType As Integer = -1
                Dim EndFluidType As Integer = -1
                StartFluidType = ProcessStreamSection.IndexOf(PropertyTag)
                Do While StartFluidType > -1
                    EndFluidType = ProcessStreamSection.IndexOf(EndFluidTypeTag, StartFluidType)
                    If EndFluidType > -1 Then
                        ' The extra character takes in the "<" of the closing tag. A property
                        ' holding a Value element is a padded unit value and is not compared.
                        If Not ProcessStreamSection.Substring(StartFluidType, EndFluidType - StartFluidType + 1).Contains(PADDING_PREFIX) Then
                            ' Removing the opening tag from the text before the closing tag leaves
                            ' just the value. It must equal ValueSeek exactly, including case and
                            ' whitespace.
                            If ProcessStreamSection.Substring(StartFluidType, EndFluidType - StartFluidType).Replace(PropertyTag, "").Replace(EndFluidTypeTag, "").Equals(ValueSeek) Then
                                ProcessStreamSection = ProcessStreamSection.Substring(0, StartFluidType + PropertyTag.Length) + ValueReplacement + ProcessStreamSection.Substring(EndFluidType)
                                ' After the splice the closing tag sits at StartFluidType plus the
                                ' tag length plus the replacement length. Pointing EndFluidType
                                ' there starts the next search past the new value. Example: a tag
                                ' at 10, "<FluidType>" at 11 characters and "ProcessGas" at 10 put
                                ' the closing tag at 31.
                                EndFluidType = StartFluidType + PropertyTag.Length + ValueReplacement.Length
                                ModificationMade = True
                            End If
                        End If
                    Else
                        ' A property with no closing tag ends the scan of this section.
                        Exit Do
                    End If
                    StartFluidType = ProcessStreamSection.IndexOf(PropertyTag, EndFluidType + 1)
                Loop
                ' The edited section replaces the old one. EndProcessStream is then moved to the
                ' new end, so the next search starts after it even when the length changed.
                ProcessStreamWork = ProcessStreamWork.Substring(0, StartProcessStream) + ProcessStreamSection + ProcessStreamWork.Substring(EndProcessStream)
                EndProcessStream = StartProcessStream + ProcessStreamSection.Length
            End If
            ' Searching on from the end of the edited section finds the next collection element.
            StartProcessStream = ProcessStreamWork.IndexOf(CollectionTag, EndProcessStream)
            If StartProcessStream = -1 Then Exit Do
            EndProcessStream = ProcessStreamWork.IndexOf(EndProcessStreamTag, StartProcessStream)
        Loop
        If Not ModificationMade Then ProcessStreamWork = InputString
        Return ProcessStreamWork
    End Function
    ''' <summary>
    ''' Picks the collection walker for the module type; every branch wraps values with
    ''' PADDING_PREFIX and the given suffix. AnalyseGlobale, ProcessStream and
    ''' ProcessHeatingAndCooling share the walker that ignores CollectionStartingTag. Any type not
    ''' listed returns an empty string.
    ''' </summary>
    Private Function ReplaceCollection(StreamString As String, StartTag As String, CollectionStartingTag As String, PaddingSuffix As String, ModuleType As enumModuleType) As String
        'Replaces the values of the collection acoording to the module specifications
        Select Case ModuleType
            Case enumModuleType.Boiler
                Return ReplaceBoilerCollection(StreamString, StartTag, CollectionStartingTag, PADDING_PREFIX, PaddingSuffix)
            Case enumModuleType.Refrigeration
                Return ReplaceRefrigerationCollection(StreamString, StartTag, CollectionStartingTag, PADDING_PREFIX, PaddingSuffix)

            Case enumModuleType.CompressedAir
                Return ReplaceCompressedAirCollection(StreamString, StartTag, CollectionStartingTag, PADDING_PREFIX, PaddingSuffix)

            Case enumModuleType.AnalyseGlobale
                Return ReplaceAnalyseGlobaleCollection(StreamString, StartTag, CollectionStartingTag, PADDING_PREFIX, PaddingSuffix)
            Case enumModuleType.ProcessStream
                Return ReplaceAnalyseGlobaleCollection(StreamString, StartTag, CollectionStartingTag, PADDING_PREFIX, PaddingSuffix)
            Case enumModuleType.ProcessHeatingAndCooling
                Return ReplaceAnalyseGlobaleCollection(StreamString, StartTag, CollectionStartingTag, PADDING_PREFIX, PaddingSuffix)
            Case enumModuleType.ThermalExchanger
                Return ReplaceThermalEquipmentCollection(StreamString, StartTag, CollectionStartingTag, PADDING_PREFIX, PaddingSuffix)
            Case Else
                Return ""
        End Select

    End Function
    ''' <summary>
    ''' Wraps each bare PropertyTag value in every section that runs from CollectionStartingTag to
    ''' the next CollectionEndingTag. Inside a section, "&lt;Cp&gt;4.18&lt;/Cp&gt;" becomes
    ''' "&lt;Cp&gt;" + prefix + "4.18" + suffix + "&lt;/Cp&gt;", and a property already containing
    ''' PADDING_PREFIX is left as it is. The search for the next section resumes from the end index
    ''' the edited section had before it grew.
    ''' </summary>
    Private Function ReplaceModuleCollection(InputString As String, CollectionStartingTag As String, CollectionEndingTag As String, PropertyTag As String, PaddingPrefix As String, PaddingSuffix As String) As String
        'Replaces the values of a certain module collection acoording to the module specifications
        Dim ModuleStringWork As String = InputString
        Dim StartModuleOperation As Integer = -1
        Dim EndModuleOperation As Integer = -1
        Dim EndModuleOperationTag As String = "</" + PropertyTag.Substring(1)

        StartModuleOperation = ModuleStringWork.IndexOf(CollectionStartingTag)
        If StartModuleOperation <> -1 Then
            EndModuleOperation = ModuleStringWork.IndexOf(CollectionEndingTag, StartModuleOperation)
            ' IndexOf of an empty string returns the start index it is given. With both collection
            ' tags empty, as ReplaceAnalyseGlobaleCollection passes them, the end is therefore 0
            ' and is moved to the last character. The whole string except that character becomes
            ' one section. The next round finds both empty tags at the same index and leaves the
            ' loop.
            If EndModuleOperation = 0 Then
                EndModuleOperation = ModuleStringWork.Length() - 1 'Case where no ending tag (XML open but not Close at end of collection must use string end)
            End If
        End If
        Do While StartModuleOperation > -1 And EndModuleOperation > -1
            ' A closing tag found before the opening tag ends the whole walk here.
            If StartModuleOperation > -1 And EndModuleOperation > -1 And EndModuleOperation > StartModuleOperation Then
                EndModuleOperation = EndModuleOperation + CollectionEndingTag.Length
                'Split entire module string to muinipulation based on start and end of section
                Dim ModuleSection As String = ModuleStringWork.Substring(StartModuleOperation, EndModuleOperation - StartModuleOperation)
                Dim StartModuleType As Integer = -1
                Dim EndModuleType As Integer = -1
                Dim OperationValue As String = ""
                'Search for property tag name( String token use to read value in subsection fo the module collection))
                StartModuleType = ModuleSection.IndexOf(PropertyTag)
                'Create replacement table for the property by replacing each real tag (<PropertyName>) segment in the section. 
                Do While StartModuleType > -1
                    ' EndModuleOperationTag is the property's closing tag, built from PropertyTag;
                    ' the end of the section is CollectionEndingTag.
                    EndModuleType = ModuleSection.IndexOf(EndModuleOperationTag, StartModuleType)
                    If EndModuleType > -1 Then
                        ' A Value element anywhere between the property tag and the "<" of its
                        ' closing tag marks the property as padded, so a repeated run leaves it as
                        ' it is.
                        If Not ModuleSection.Substring(StartModuleType, EndModuleType - StartModuleType + 1).Contains(PADDING_PREFIX) Then
                            ' Removing the property tag leaves the raw value; for "<Tin>25" this
                            ' is "25".
                            OperationValue = ModuleSection.Substring(StartModuleType, EndModuleType - StartModuleType).Replace(PropertyTag, "").Replace(EndModuleOperationTag, "")
                            ' The closing tag is taken from the text as it was, since the rebuilt
                            ' part stops just before EndModuleType.
                            ModuleSection = ModuleSection.Substring(0, StartModuleType + PropertyTag.Length) + PaddingPrefix + OperationValue + PaddingSuffix + ModuleSection.Substring(EndModuleType)
                        End If
                    Else
                        Exit Do
                    End If
                    ' EndModuleType is the closing tag's index before the insertion and now lies
                    ' inside the inserted text. The search from there therefore finds the next
                    ' property, not this one again.
                    StartModuleType = ModuleSection.IndexOf(PropertyTag, EndModuleType + 1)
                Loop
                'When section finished, merge it back to original text inplace of its original value
                ModuleStringWork = ModuleStringWork.Substring(0, StartModuleOperation) + ModuleSection + ModuleStringWork.Substring(EndModuleOperation)
            Else
                Exit Do
            End If
            StartModuleOperation = ModuleStringWork.IndexOf(CollectionStartingTag, EndModuleOperation)
            If StartModuleOperation = -1 Then Exit Do
            EndModuleOperation = ModuleStringWork.IndexOf(CollectionEndingTag, StartModuleOperation)
        Loop
        Return ModuleStringWork
    End Function
    ''' <summary>
    ''' The collection tag opens each section and its closing form ends it, for example
    ''' "&lt;Economizers&gt;" through "&lt;/Economizers&gt;".
    ''' </summary>
    Private Function ReplaceBoilerCollection(InputString As String, PropertyTag As String, CollectionTag As String, PaddingPrefix As String, PaddingSuffix As String) As String
        'Replaces the values of the Boiler subcollection acoording to the module specifications
        Dim ModuleSubStructTagClose As String = "</" + CollectionTag.Substring(1)
        Dim ModuleStructTagClose As String = "</" + PropertyTag.Substring(1)
        Return ReplaceModuleCollection(InputString, CollectionTag, ModuleSubStructTagClose, PropertyTag, PaddingPrefix, PaddingSuffix)

    End Function
    ''' <summary>
    ''' Sections are single equipment entries, running from "&lt;EquipmentList
    ''' xsi:type="Compressor"&gt;" to the next "&lt;/EquipmentList&gt;". CollectionTag is therefore
    ''' an xsi:type value, not a tag, and must match the attribute text exactly.
    ''' </summary>
    Private Function ReplaceRefrigerationCollection(InputString As String, PropertyTag As String, CollectionTag As String, PaddingPrefix As String, PaddingSuffix As String) As String
        'Replaces the values of the Refrigeration subcollection acoording to the module specifications
        Dim ModuleSubStructTagClose As String = "<EquipmentList xsi:type=""" + CollectionTag + """>"
        Dim ModuleStructTagClose As String = "</EquipmentList>"
        Return ReplaceModuleCollection(InputString, ModuleSubStructTagClose, ModuleStructTagClose, PropertyTag, PaddingPrefix, PaddingSuffix)

    End Function


    ''' <summary>
    ''' Sections run from the collection tag to its closing form, as they do for boilers.
    ''' </summary>
    Private Function ReplaceThermalEquipmentCollection(InputString As String, PropertyTag As String, CollectionTag As String, PaddingPrefix As String, PaddingSuffix As String) As String
        'Replaces the values of the Thermal equipment subcollection acoording to the module specifications
        Dim ModuleSubStructTagClose As String = "</" + CollectionTag.Substring(1)
        Dim ModuleStructTagClose As String = "</" + PropertyTag.Substring(1)
        Return ReplaceModuleCollection(InputString, CollectionTag, ModuleSubStructTagClose, PropertyTag, PaddingPrefix, PaddingSuffix)

    End Function
    ''' <summary>
    ''' Works as for refrigeration, but over CompressedAirEquipmentList entries selected by their
    ''' xsi:type value.
    ''' </summary>
    Private Function ReplaceCompressedAirCollection(InputString As String, PropertyTag As String, CollectionTag As String, PaddingPrefix As String, PaddingSuffix As String) As String
        'Replaces the values of the Compressed air subcollection acoording to the module specifications
        Dim ModuleSubStructTagClose As String = "<CompressedAirEquipmentList xsi:type=""" + CollectionTag + """>"
        Dim ModuleStructTagClose As String = "</CompressedAirEquipmentList>"
        Return ReplaceModuleCollection(InputString, ModuleSubStructTagClose, ModuleStructTagClose, PropertyTag, PaddingPrefix, PaddingSuffix)

    End Function
    ''' <summary>
    ''' Passes empty section tags, so ReplaceModuleCollection treats the whole input as one section
    ''' and CollectionTag has no effect.
    ''' </summary>
    Private Function ReplaceAnalyseGlobaleCollection(InputString As String, PropertyTag As String, CollectionTag As String, PaddingPrefix As String, PaddingSuffix As String) As String
        ' Replaces the values of the Analyse Globale subcollection acoording to the module specifications
        Dim ModuleSubStructTagClose As String = ""
        Dim ModuleStructTagClose As String = ""
        Return ReplaceModuleCollection(InputString, ModuleSubStructTagClose, ModuleStructTagClose, PropertyTag, PaddingPrefix, PaddingSuffix)
    End Function

    ''' <summary>
    ''' Renames a property tag, both opening and closing, inside every section from
    ''' CollectionStartingTag to the next CollectionEndingTag. Example: in a Compressor entry
    ''' "&lt;OilReturnTemp&gt;21&lt;/OilReturnTemp&gt;" becomes
    ''' "&lt;OilReturnTemperature&gt;21&lt;/OilReturnTemperature&gt;". The sought tag includes its
    ''' "&gt;", so the new "&lt;OilReturnTemperature&gt;" does not match "&lt;OilReturnTemp&gt;",
    ''' and a repeated run changes nothing.
    ''' </summary>
    Private Function UpdateModulePropertyName(InputString As String, PropertyTagBefore As String, PropertyTagAfter As String, CollectionStartingTag As String, CollectionEndingTag As String) As String
        'Update the structure of the file to fit the new release, so that when the user closes this file previously without saving it, the stream and boiler files get reupdated,
        'Some option values are changing their Xml name
        'Some sections more than one single values, this replace all values of PropertyTagBefore if found in the collection by PropertyTagAfter
        Dim RefrigerationStringWork As String = InputString
        Dim SubCollectionFirstTag As Integer = -1
        Dim SubCollectionSecondTagClose As Integer = -1
        Dim SubCollectionFirstTagClose As String = "</" + PropertyTagBefore.Substring(1)
        Dim SubCollectionSecondTagReplacementClose As String = "</" + PropertyTagAfter.Substring(1)

        SubCollectionFirstTag = RefrigerationStringWork.IndexOf(CollectionStartingTag)
        If SubCollectionFirstTag <> -1 Then
            SubCollectionSecondTagClose = RefrigerationStringWork.IndexOf(CollectionEndingTag, SubCollectionFirstTag)
        End If
        Do While SubCollectionFirstTag > -1 And SubCollectionSecondTagClose > -1
            If SubCollectionFirstTag > -1 And SubCollectionSecondTagClose > -1 And SubCollectionSecondTagClose > SubCollectionFirstTag Then
                SubCollectionSecondTagClose = SubCollectionSecondTagClose + CollectionEndingTag.Length
                Dim SatetliteModuleSection As String = RefrigerationStringWork.Substring(SubCollectionFirstTag, SubCollectionSecondTagClose - SubCollectionFirstTag)
                SatetliteModuleSection = SatetliteModuleSection.Replace(PropertyTagBefore, PropertyTagAfter)
                SatetliteModuleSection = SatetliteModuleSection.Replace(SubCollectionFirstTagClose, SubCollectionSecondTagReplacementClose)
                RefrigerationStringWork = RefrigerationStringWork.Substring(0, SubCollectionFirstTag) + SatetliteModuleSection + RefrigerationStringWork.Substring(SubCollectionSecondTagClose)
                ' The end is moved to the new end of the section, so the next search starts after
                ' the renamed text.
                SubCollectionSecondTagClose = SubCollectionFirstTag + SatetliteModuleSection.Length
                SubCollectionFirstTag = RefrigerationStringWork.IndexOf(CollectionStartingTag, SubCollectionSecondTagClose)
                If SubCollectionFirstTag = -1 Then Exit Do
                SubCollectionSecondTagClose = RefrigerationStringWork.IndexOf(CollectionEndingTag, SubCollectionFirstTag)
            End If
        Loop
        Return RefrigerationStringWork
    End Function

#Region "1801 update property name from older version"
    ''' <summary>
    ''' Wraps the xsi:type value into the EquipmentList opening tag that starts each section.
    ''' </summary>
    Private Function UpdateRefrigerationPropertyName(InputString As String, PropertyTagBefore As String, PropertyTagAfter As String, CollectionTag As String) As String
        'Update the structure of the file to fit the new release, so that when the user closes this file previously without saving it, the stream and boiler files get reupdated,
        Dim SubStructTagClose As String = "<EquipmentList xsi:type=""" + CollectionTag + """>"
        Dim StructTagClose As String = "</EquipmentList>"
        Return UpdateModulePropertyName(InputString, PropertyTagBefore, PropertyTagAfter, SubStructTagClose, StructTagClose)

    End Function
    ''' <summary>
    ''' Wraps the xsi:type value into the CompressedAirEquipmentList opening tag that starts each
    ''' section.
    ''' </summary>
    Private Function UpdateCompressedAirPropertyName(InputString As String, PropertyTagBefore As String, PropertyTagAfter As String, CollectionTag As String) As String
        'Update the structure of the file to fit the new release, so that when the user closes this file previously without saving it, the stream and boiler files get reupdated,
        Dim SubStructTagClose As String = "<CompressedAirEquipmentList xsi:type=""" + CollectionTag + """>"
        Dim StructTagClose As String = "</CompressedAirEquipmentList>"
        Return UpdateModulePropertyName(InputString, PropertyTagBefore, PropertyTagAfter, SubStructTagClose, StructTagClose)

    End Function

#End Region
    ''' <summary>
    ''' Changes only EstimationMethod elements whose whole text is Quantitative inside the given
    ''' collection, here FlashCondensers. Quantitative stored under any other collection of the
    ''' boiler section is left as it is.
    ''' </summary>
    Private Function ReplaceEnumEstimationMethod(BoilerString As String, EstimationMethodStartingTag As String, CollectionStartingTag As String) As String
        ' change enumeration. Replace maincollection ok but  Deaerator specify EstimationMethodStartingTag as 'Quantitative' exist in flash condener..
        '<FlashCondensers>
        '<EstimationMethod>Quantitative</EstimationMethod>
        'Replace Boiler enumerations for better identification and internationalization purposes
        Return ReplaceCollectionContent(BoilerString, EstimationMethodStartingTag, CollectionStartingTag, "Quantitative", "SteamFlowRate")
    End Function
End Module
