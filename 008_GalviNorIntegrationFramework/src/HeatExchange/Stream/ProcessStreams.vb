' Stores ProcessStream items in the inherited marrList and adds shared predicates that tolerate
' Nothing, plus lookups keyed by both exchanger name and stream name. Find, Contains and Finds all
' go through IndexOfExchanger, which scans linearly and returns the first entry matching both
' names. Exchanger names may carry a leading "*", as rows built from an exchanger in
' structStreamGridInfo do, and it is stripped before matching. CleanUpUnlinkedStreams prunes one
' exchanger's entries down to its hot and cold streams and leaves other exchangers' streams alone.
Imports GalviNor.Util

Namespace HeatExchange.Stream

    ''' <summary>Strongly typed list of process streams (non-utility streams)</summary>
    ''' <remarks>
    ''' Notes:<br/>
    ''' An exchanger is not ALWAYS associated with 2 streams.
    ''' Boiler may be associated with up to 3.
    ''' Stream ID's for the same stream name are the same across ALL exchangers!
    ''' </remarks>
    <Serializable()> Public Class ProcessStreams
        Inherits GalviNor.Integration.Framework.BaseFramework.EquipmentList(Of ProcessStream)

#Region " Constructors "

        ''' <summary>Initializes a new instance of the Streams class.</summary>
        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Each item is wrapped in a new ProcessStream built with the True flag, so this list holds
        ''' different instances from the caller's list.
        ''' </summary>
        Public Sub New(ByVal List As IList(Of ProcessStream))

            'make copies
            For Each Item As ProcessStream In List
                marrList.Add(New ProcessStream(Item, True))
            Next

        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Reports marrList's size; CleanUpUnlinkedStreams uses it as the start of its backward
        ''' loop.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return marrList.Count
            End Get
        End Property

#End Region

#Region " Functions "

#Region " Predicates "

        ''' <summary>
        ''' These shared predicates each take one stream, matching the shape of Predicate(Of
        ''' ProcessStream); every one returns False for Nothing except IsNotEffluent, which returns
        ''' True.
        ''' </summary>
        Public Shared Function IsSelectedAndNotInExchanger(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            ' Not binds tighter than And, so this reads (not in an exchanger) And ticked; And does
            ' not short-circuit, so both properties are always read.
            Return Not Stream.IsInExchanger And Stream.ModuleGlobalChecked
        End Function
        Public Shared Function IsSelectedHotStream(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return IsHotStream(Stream) And IsModuleGlobalChecked(Stream)
        End Function
        Public Shared Function IsSelectedColdStream(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return IsColdStream(Stream) And IsModuleGlobalChecked(Stream)
        End Function
        Public Shared Function IsHotStreamUtility(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return Stream.FluidType = StreamType.enumStreamType.HotUtility
        End Function
        Public Shared Function IsFeedwaterStream(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return Stream.FluidType = StreamType.enumStreamType.BoilerFeedWater
        End Function
        Public Shared Function IsExtractedStream(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return Stream.IsExtractedStream
        End Function
        Public Shared Function IsNotExtractedStream(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return Not Stream.IsExtractedStream
        End Function
        Public Shared Function IsColdStreamUtility(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return Stream.FluidType = StreamType.enumStreamType.ColdUtility
        End Function
        Public Shared Function IsHotStream(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return Stream.IsHotStream
        End Function
        Public Shared Function IsColdStream(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return Stream.IsColdStream
        End Function
        Public Shared Function IsValidStream(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return Stream.IsValid
        End Function
        Public Shared Function IsEffluent(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return Stream.IsEffluent
        End Function
        Public Shared Function IsNotEffluent(ByVal Stream As ProcessStream) As Boolean
            ' Returning True for Nothing makes this the exact complement of IsEffluent, Nothing
            ' included.
            If Stream Is Nothing Then Return True
            Return Not Stream.IsEffluent
        End Function
        Public Shared Function IsProcessStreamType(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            ' Only the three process fluid types pass; HotUtility, ColdUtility and BoilerFeedWater
            ' streams return False.
            If (Stream.FluidType = StreamType.enumStreamType.ProcessGas) Or
               (Stream.FluidType = StreamType.enumStreamType.ProcessLiquid) Or
               (Stream.FluidType = StreamType.enumStreamType.ProcessSolid) Then Return True
            Return False
        End Function
        Public Shared Function IsNotModuleGlobalChecked(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return Not Stream.ModuleGlobalChecked
        End Function
        Public Shared Function IsModuleGlobalChecked(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return Stream.ModuleGlobalChecked
        End Function
        Public Shared Function IsValidName(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            If UtilModule.IsNullOrEmptyString(Stream.Name) Then Return False
            Return True
        End Function
        Public Shared Function IsInExchanger(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return Stream.IsInExchanger
        End Function
        Public Shared Function IsNotInExchanger(ByVal Stream As ProcessStream) As Boolean
            ' Both this and IsInExchanger return False for Nothing, so unlike the effluent pair
            ' they are not complements on a Nothing stream.
            If Stream Is Nothing Then Return False
            Return Not Stream.IsInExchanger
        End Function
        Public Shared Function IsNotUtility(ByVal Stream As ProcessStream) As Boolean
            If Stream Is Nothing Then Return False
            Return Not Stream.IsUtility
        End Function

        Public Shared Function ISStreamInExchangerAndProcessLiquid(ByVal Stream As ProcessStream) As Boolean

            If Stream Is Nothing Then Return False
            ' Comparison binds tighter than And, so this is IsInExchanger And (FluidType =
            ' ProcessLiquid).
            Return Stream.IsInExchanger And Stream.FluidType = StreamType.enumStreamType.ProcessLiquid

        End Function

#End Region

        Public Overloads Function Find(ByVal ExchangerName As String, ByVal Name As String) As ProcessStream

            ' Checked here because IndexOfExchanger calls StartsWith on the name and would throw
            ' on Nothing; a Nothing result from Find therefore means either no exchanger name or
            ' no match.
            If ExchangerName Is Nothing Then Return Nothing

            Dim indx As Integer = -1

            ' Strips one leading star, and IndexOfExchanger strips one more, so "*E1" becomes "E1"
            ' and "**E1" also ends as "E1".
            If ExchangerName.StartsWith("*") Then ExchangerName = ExchangerName.Substring(1)

            indx = IndexOfExchanger(ExchangerName, Name)

            If indx > -1 Then Return DirectCast(marrList(indx), ProcessStream) Else Return Nothing

        End Function

        Public Overloads Function Contains(ByVal ExchangerName As String, ByVal Name As String) As Boolean

            ' Goes through Find, so it shares its star stripping and returns False for a Nothing
            ' exchanger name.
            Dim stream As ProcessStream = Find(ExchangerName, Name)

            Return Not stream Is Nothing

        End Function

        ''' <summary>
        ''' Results follow the order of Names; names with no match are skipped, and a repeated name
        ''' adds the same stored stream again.
        ''' </summary>
        Public Shadows Function Finds(ByVal ExchangerName As String,
                                      ByVal ParamArray Names() As String) As ProcessStreams

            Dim indx As Integer = -1
            Dim streams As New ProcessStreams

            For Each strName As String In Names

                indx = IndexOfExchanger(ExchangerName, strName)
                If indx > -1 Then streams.Add(DirectCast(marrList(indx), ProcessStream))

            Next

            Return streams

        End Function

        ''' <summary>
        ''' Skips Nothing entries and returns the first index whose stream name and exchanger name
        ''' both match, or -1. VB's = on strings treats Nothing and an empty string as equal, so a
        ''' stream with no name matches a StreamName of "". ExchangerName must not be Nothing
        ''' because StartsWith is called on it.
        ''' </summary>
        Public Function IndexOfExchanger(ByVal ExchangerName As String, ByVal StreamName As String) As Integer

            If ExchangerName.StartsWith("*") Then ExchangerName = ExchangerName.Substring(1)

            For iIndex As Integer = 0 To marrList.Count - 1

                If Not marrList(iIndex) Is Nothing Then 'record not null?

                    If marrList(iIndex).Name = StreamName Then
                        If DirectCast(marrList(iIndex), ProcessStream).ExchangerName = ExchangerName Then
                            'Record found at index
                            Return iIndex
                        End If
                    End If

                End If

            Next

            'no record found!
            Return -1

        End Function

#End Region

#Region " Methods "

        Public Sub TraceStreams()

            For Each Stream As ProcessStream In marrList

                If Stream IsNot Nothing AndAlso Stream.ModuleGlobalChecked Then

                End If

            Next

        End Sub

        Public Sub TraceStream(ByVal Index As Integer)

            If Index > -1 And Index < marrList.Count Then

                Dim strm As ProcessStream = DirectCast(marrList.Item(Index), ProcessStream)

            End If

        End Sub

        ''' <summary>
        ''' Walks backward so RemoveAt never shifts an index still to be visited. Nothing entries
        ''' are removed, and among streams whose ExchangerName equals the argument only those named
        ''' HotStreamName or ColdStreamName survive. For example, if E1 holds A, B and C with hot A
        ''' and cold B, only C is removed; streams of other exchangers stay.
        ''' </summary>
        Public Sub CleanUpUnlinkedStreams(ByVal HotStreamName As String,
                                          ByVal ColdStreamName As String,
                                          ByVal ExchangerName As String)

            'list contains exchanger and non-exchanger contrib streams
            'remove any stream that is not associated with current exchanger

            For i As Integer = (Me.Count - 1) To 0 Step -1

                If Not Me(i) Is Nothing Then 'valid stream?

                    'is this stream part of the current exchanger?
                    If Me(i).ExchangerName = ExchangerName Then

                        'is this stream in the current exchanger? if not get rid of it
                        If (Not Me(i).Name = HotStreamName) And (Not Me(i).Name = ColdStreamName) Then
                            Me.RemoveAt(i)
                        End If

                    End If

                Else 'remove

                    Me.RemoveAt(i)

                End If

            Next i

        End Sub

#End Region

    End Class
End Namespace
