Imports GalviNor.Units
Namespace BaseFramework.CustomControl
    ''' <summary>
    ''' Utility class to create a generic results tree for the VariableGeneric..View
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable, CLSCompliant(True)> Public Class VariableGenericLineNode : Implements ICloneable
#Region "Class delegates"
        Public Delegate Function ResultToString(ByVal Value As Object, ByVal UnitType As AUnit) As String
#End Region

#Region "Class variable"
        ''' <summary>
        ''' Current unit linked to the result to string fucntion
        ''' </summary>
        ''' <remarks></remarks>
        Dim _CurrentUnit As AUnit
        ''' <summary>
        ''' Function called to convert the results to string 
        ''' 
        ''' </summary>
        ''' <remarks></remarks>
        Private _FunctionResultToString As ResultToString
        ''' <summary>
        ''' Unit associated with the results
        ''' </summary>
        ''' <remarks></remarks>
        Dim _Unit As AUnit
#End Region

#Region "Class properties"
        ''' <summary>
        ''' Associated unit to the node
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CurrentUnit As AUnit
            Get
                ' Only sets the displayed UnitSymbol. Formatting uses the unit given to
                ' SetResultsToStringFunction.
                Return _CurrentUnit
            End Get
            Set(value As AUnit)
                _CurrentUnit = value
                ' A Nothing value throws here, which is why the copy constructor checks it.
                UnitSymbol = value.Symbol
            End Set
        End Property
        ''' <summary>
        ''' Decimal precision to display
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property DecimalPrecision As Integer
        Public Property ItemIndentation As Integer = 15
        ''' <summary>
        ''' Scondary's nodes
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Nodes As List(Of VariableGenericLineNode)
        ''' <summary>
        ''' If the result column is linked then keep the list of result for each column
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Results As List(Of Object)
        ''' <summary>
        ''' Check if the results are linked or not(do the results have multiple results)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ResultsLinked As Boolean
        ''' <summary>
        ''' Property to force the programmer to first set the unit to string list
        ''' before setting the resultsToString
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ResultsToString As List(Of String)
            Get
                Dim StrR As New List(Of String)
                If StrR IsNot Nothing Then
                    ' Results must not be Nothing here, since its public setter allows that.
                    For Each res In Results
                        ' With no formatter, non-string results are dropped, so the list can be
                        ' shorter than Results. For example, {"a", 2.5, "b"} gives {"a", "b"}.
                        ' With a formatter, every entry, strings included, goes through it.
                        If _FunctionResultToString Is Nothing And TypeOf (res) Is String Then
                            StrR.Add(CStr(res))
                        ElseIf _FunctionResultToString IsNot Nothing Then
                            StrR.Add(_FunctionResultToString.Invoke(res, _Unit))
                        End If
                    Next
                End If
                Return StrR
            End Get
        End Property
        Public Property Selected As Boolean
        ''' <summary>
        ''' Topic of the nodes
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Topic As String
        ''' <summary>
        ''' Check if the topic column is linked or not(does the topic(Node) have sub node
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property TopicLinked As Boolean
        ''' <summary>
        ''' List of AUnit to attribute to the results
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property UnitList As List(Of AUnit)
        ''' <summary>
        ''' Symbol of the selected unit
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property UnitSymbol As String
        ''' <summary>
        ''' Is the unit column visible
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Hide the unit column, probably because the tree contains different unit measurement</remarks>
        Public Property UnitVisible As Boolean

#End Region

#Region "Class constructors"
        Public Sub New()
            _Topic = ""
            _DecimalPrecision = 1
            _TopicLinked = False
            _ResultsLinked = False
            _UnitVisible = True
            _Selected = True

            _Nodes = New List(Of VariableGenericLineNode)
            _Results = New List(Of Object)
            _UnitList = New List(Of AUnit)
        End Sub

        ''' <summary>
        ''' Results and UnitList become new lists, but their elements are the same objects as in
        ''' Copie.
        ''' </summary>
        Private Sub New(ByVal Copie As VariableGenericLineNode)
            Me.New()
            If Copie.CurrentUnit IsNot Nothing Then Me.CurrentUnit = Copie.CurrentUnit
            Me.DecimalPrecision = Copie.DecimalPrecision
            Me.ItemIndentation = Copie.ItemIndentation
            Me.Nodes = If(Copie.Nodes Is Nothing, Nothing, New List(Of VariableGenericLineNode)(Copie.Nodes))
            Me.Results = New List(Of Object)

            For Each resp In Copie.Results
                Me.Results.Add(resp)
            Next

            Me.ResultsLinked = Copie.ResultsLinked
            Me.Selected = Copie.Selected
            Me.Topic = Copie.Topic
            Me.TopicLinked = Copie.TopicLinked
            Me.UnitList = New List(Of AUnit)

            For Each unt In Copie.UnitList
                Me.UnitList.Add(unt)
            Next

            ' Copied after CurrentUnit, so the source's symbol wins even if it differs from its
            ' CurrentUnit.Symbol.
            Me.UnitSymbol = Copie.UnitSymbol
            Me.UnitVisible = Copie.UnitVisible
            Me._FunctionResultToString = Copie._FunctionResultToString
            Me._Unit = Copie._Unit
        End Sub

        ''' <summary>
        ''' Should be used for root nodes
        ''' </summary>
        ''' <param name="Topic"></param>
        ''' <param name="Results"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Topic As String, ByVal Results As List(Of Object))
            Me.New()

            Me.Topic = Topic
            ' Copied into a new list so later changes to the caller's list do not affect this
            ' node. A Nothing Results throws in the loop.
            Me.Results = New List(Of Object)

            For Each resp In Results
                Me.Results.Add(resp)
            Next
        End Sub
#End Region

#Region "Class public methods"
        ''' <summary>
        ''' Do a deep copy of the object
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return New VariableGenericLineNode(Me)
        End Function
        ''' <summary>
        ''' Add a sub node to the curent node
        ''' </summary>
        ''' <param name="ChildNode"></param>
        ''' <remarks></remarks>
        Public Sub AddChild(ByVal ChildNode As VariableGenericLineNode)
            ' Restores the list if Nodes was set to Nothing. A Nothing child is ignored and
            ' duplicates are allowed.
            If Nodes Is Nothing Then Nodes = New List(Of VariableGenericLineNode)
            If ChildNode Is Nothing Then Exit Sub
            Nodes.Add(ChildNode)
        End Sub

        ''' <summary>
        ''' Remove a sub node to the curent node
        ''' </summary>
        ''' <param name="ChildNode"></param>
        ''' <remarks></remarks>
        Public Sub RemoveChild(ByVal ChildNode As VariableGenericLineNode)
            If Nodes Is Nothing Then Exit Sub
            ' Removes only the first matching entry, compared by Equals.
            If Nodes.Contains(ChildNode) Then Nodes.Remove(ChildNode)
        End Sub

        ''' <summary>
        ''' Checks direct children only. With no As clause the result is a boxed Boolean typed as
        ''' Object.
        ''' </summary>
        Function ContainChild(ByVal ChildTopic As String)
            If Nodes Is Nothing Then Return False
            For Each child In Nodes
                If child.Topic = ChildTopic Then Return True
            Next
            Return False
        End Function

        Public Overrides Function ToString() As String
            Return Topic
        End Function
        ''' <summary>
        ''' Function called to convert the results to string 
        ''' 
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetResultsToStringFunction(ByVal Func As ResultToString, ByVal Unit As AUnit)
            ' Passing Nothing for Func returns ResultsToString to string-only output.
            _FunctionResultToString = Func
            _Unit = Unit
        End Sub


#End Region
    End Class

End Namespace
