' Defines the abstract base for one row of a comparison tree that shows a topic beside base,
' proposed and difference values. Subclasses render those values through the MustOverride string
' properties. Each node holds display settings (indentation, decimal precision, per-column link
' and visibility flags, selection) and a list of child nodes that forms the tree. AddChild,
' RemoveChild and ContainChild all tolerate a Nothing child list. Equals compares the settings and
' then the children recursively, while GetHashCode uses only the settings and the child count, so
' equal nodes still hash alike.
Imports GalviNor.Units

Namespace BaseFramework.CustomControl
    <Serializable()> _
    <CLSCompliant(True)> _
    Public MustInherit Class AbstractLineNode

#Region "Attributes"

        ''' <summary>
        ''' Every new node starts with an indentation of 15; the copy constructor and Equals treat
        ''' it like the other settings.
        ''' </summary>
        Private mintItemIndentation As Integer = 15
        Private mstrTopic As String = ""
        Private mintDecimalPrecision As Integer = 1
        ''' <summary>
        ''' There are three Linked flags (topic, base, proposed) and five Visible flags (topic,
        ''' unit, base, proposed, difference); links start off and every column starts visible.
        ''' </summary>
        Private mboolTopicLinked As Boolean = False
        Private mboolBaseLinked As Boolean = False
        Private mboolProposedLinked As Boolean = False
        Private mboolTopicVisible As Boolean = True
        Private mboolUnitVisible As Boolean = True
        Private mboolBaseVisible As Boolean = True
        Private mboolProposedVisible As Boolean = True
        Private mboolDifferenceVisible As Boolean = True
        ''' <summary>
        ''' Nodes start selected. Selected is copied by the copy constructor but left out of Equals
        ''' and GetHashCode, so two nodes that differ only in selection compare equal.
        ''' </summary>
        Private mboolSelected As Boolean = True
        ''' <summary>
        ''' The Nodes setter can replace this list or set it to Nothing, which is why AddChild,
        ''' RemoveChild and ContainChild check for Nothing first.
        ''' </summary>
        Private marrNodes As New List(Of AbstractLineNode)
#End Region

#Region "Proprety"
        ''' <summary>
        ''' Subclasses supply the unit label and the three column texts; ToString joins the last
        ''' three after the topic.
        ''' </summary>
        Public MustOverride ReadOnly Property UnitType() As String
        Public MustOverride ReadOnly Property BaseToString() As String
        Public MustOverride ReadOnly Property ProposedToString() As String
        Public MustOverride ReadOnly Property DifferenceToString() As String

        Public Property ItemIndentation() As Integer
            Get
                Return mintItemIndentation
            End Get
            Set(ByVal value As Integer)
                mintItemIndentation = value
            End Set
        End Property

        Public Property Topic() As String
            Get
                Return mstrTopic
            End Get
            Set(ByVal value As String)
                mstrTopic = value
            End Set
        End Property
        Public Property DecimalPrecision() As Integer
            Get
                Return mintDecimalPrecision
            End Get
            Set(ByVal value As Integer)
                mintDecimalPrecision = value
            End Set
        End Property

        Public Property TopicLinked() As Boolean
            Get
                Return mboolTopicLinked
            End Get
            Set(ByVal value As Boolean)
                mboolTopicLinked = value
            End Set
        End Property

        Public Property BaseLinked() As Boolean
            Get
                Return mboolBaseLinked
            End Get
            Set(ByVal value As Boolean)
                mboolBaseLinked = value
            End Set
        End Property

        Public Property ProposedLinked() As Boolean
            Get
                Return mboolProposedLinked
            End Get
            Set(ByVal value As Boolean)
                mboolProposedLinked = value
            End Set
        End Property

        Public Property TopicVisible() As Boolean
            Get
                Return mboolTopicVisible
            End Get
            Set(ByVal value As Boolean)
                mboolTopicVisible = value
            End Set
        End Property

        Public Property UnitVisible() As Boolean
            Get
                Return mboolUnitVisible
            End Get
            Set(ByVal value As Boolean)
                mboolUnitVisible = value
            End Set
        End Property

        Public Property BaseVisible() As Boolean
            Get
                Return mboolBaseVisible
            End Get
            Set(ByVal value As Boolean)
                mboolBaseVisible = value
            End Set
        End Property

        Public Property ProposedVisible() As Boolean
            Get
                Return mboolProposedVisible
            End Get
            Set(ByVal value As Boolean)
                mboolProposedVisible = value
            End Set
        End Property

        Public Property DifferenceVisible() As Boolean
            Get
                Return mboolDifferenceVisible
            End Get
            Set(ByVal value As Boolean)
                mboolDifferenceVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the live list rather than a copy, so items added through it skip the Nothing
        ''' filter in AddChild.
        ''' </summary>
        Public Property Nodes() As List(Of AbstractLineNode)
            Get
                Return marrNodes
            End Get
            Set(ByVal value As List(Of AbstractLineNode))
                marrNodes = value
            End Set
        End Property
        Public Property Selected() As Boolean
            Get
                Return mboolSelected
            End Get
            Set(ByVal value As Boolean)
                mboolSelected = value
            End Set
        End Property
#End Region

#Region "Constructor"
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Copies each setting field by field from Copie, reading its properties directly, so Copie
        ''' must not be Nothing.
        ''' </summary>
        Public Sub New(ByVal Copie As AbstractLineNode)
            MyClass.New()
            Me.mintItemIndentation = Copie.ItemIndentation
            Me.mstrTopic = Copie.Topic
            Me.mintDecimalPrecision = Copie.DecimalPrecision
            Me.mboolTopicLinked = Copie.TopicLinked
            Me.mboolBaseLinked = Copie.BaseLinked
            Me.mboolProposedLinked = Copie.ProposedLinked
            Me.mboolTopicVisible = Copie.TopicVisible
            Me.mboolUnitVisible = Copie.UnitVisible
            Me.mboolBaseVisible = Copie.BaseVisible
            Me.mboolProposedVisible = Copie.ProposedVisible
            Me.mboolDifferenceVisible = Copie.DifferenceVisible
            Me.mboolSelected = Copie.Selected
            ' The child list is copied, but the child nodes themselves are shared with the original.
            Me.marrNodes = If(Copie.Nodes Is Nothing, Nothing, New List(Of AbstractLineNode)(Copie.Nodes))
        End Sub

        ''' <summary>
        ''' Only Topic and DecimalPrecision are stored here; the Unit, Base, Proposed and Difference
        ''' arguments are not kept by this class, and DifferenceVisible is set to True, its default.
        ''' </summary>
        Public Sub New(ByVal Topic As String, ByVal Unit As String, ByVal Base As AMeasure, ByVal Proposed As String, ByVal Difference As String, ByVal DecimalPrecision As Integer)
            MyClass.New()
            Me.mstrTopic = Topic
            Me.mintDecimalPrecision = DecimalPrecision
            Me.mboolDifferenceVisible = True
        End Sub
#End Region

#Region "Methodes"
        ''' <summary>
        ''' Recreates the list if a Nodes assignment left it Nothing, then ignores a Nothing child,
        ''' so the list exists after any call even when nothing is added. Duplicates are not
        ''' filtered.
        ''' </summary>
        Public Sub AddChild(ByVal ChildNode As AbstractLineNode)
            If marrNodes Is Nothing Then
                marrNodes = New List(Of AbstractLineNode)

            End If
            If ChildNode Is Nothing Then Return
            marrNodes.Add(ChildNode)
        End Sub

        ''' <summary>
        ''' List.Remove matches with the overridden Equals and drops only the first match, so a
        ''' distinct node that is structurally equal can be removed in place of the instance passed.
        ''' </summary>
        Public Sub RemoveChild(ByVal ChildNode As AbstractLineNode)
            If marrNodes Is Nothing Then
                Return
            End If
            If marrNodes.Contains(ChildNode) Then
                marrNodes.Remove(ChildNode)
            End If
        End Sub

        ''' <summary>
        ''' Checks only direct children, not grandchildren, returning on the first Topic match;
        ''' returns False when the child list is Nothing or empty.
        ''' </summary>
        Public Function ContainChild(ByVal ChildTopic As String)
            If marrNodes Is Nothing Then Return False
            For Each lineNode As AbstractLineNode In marrNodes
                If lineNode.Topic = ChildTopic Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Two nodes are equal when all settings except Selected match and their child lists have
        ''' the same length with equal nodes at each position, compared recursively; order matters,
        ''' so children [A, B] and [B, A] are unequal.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            If TypeOf other IsNot AbstractLineNode Then Return False
            If other Is Nothing Then Return False

            Dim otherT As AbstractLineNode = other
            If Not Me.mintItemIndentation.Equals(otherT.ItemIndentation) Then Return False
            If Not Me.mstrTopic.Equals(otherT.Topic) Then Return False
            If Not Me.mintDecimalPrecision.Equals(otherT.DecimalPrecision) Then Return False
            If Not Me.mboolTopicLinked.Equals(otherT.TopicLinked) Then Return False
            If Not Me.mboolBaseLinked.Equals(otherT.BaseLinked) Then Return False
            If Not Me.mboolProposedLinked.Equals(otherT.ProposedLinked) Then Return False
            If Not Me.mboolTopicVisible.Equals(otherT.TopicVisible) Then Return False
            If Not Me.mboolUnitVisible.Equals(otherT.UnitVisible) Then Return False
            If Not Me.mboolBaseVisible.Equals(otherT.BaseVisible) Then Return False
            If Not Me.mboolProposedVisible.Equals(otherT.ProposedVisible) Then Return False
            If Not Me.mboolDifferenceVisible.Equals(otherT.DifferenceVisible) Then Return False
            If Not Me.marrNodes.Count.Equals(otherT.Nodes.Count) Then Return False
            For index As Integer = 0 To marrNodes.Count - 1
                If Not marrNodes(index).Equals(otherT.Nodes(index)) Then Return False
            Next

            Return True
        End Function

        ''' <summary>
        ''' Combines the setting hashes by XOR with the child count rather than the child contents,
        ''' so nodes that differ only in their children can share a hash and Equals then tells them
        ''' apart. Each Boolean hashes to 1 or 0, so two flags that are both True cancel out in the
        ''' XOR.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim result As Integer
            result = mintItemIndentation.GetHashCode Xor
                     Me.mstrTopic.GetHashCode Xor
                     Me.mintDecimalPrecision.GetHashCode Xor
                     Me.mboolTopicLinked.GetHashCode Xor
                     Me.mboolBaseLinked.GetHashCode Xor
                     Me.mboolProposedLinked.GetHashCode Xor
                     Me.mboolTopicVisible.GetHashCode Xor
                     Me.mboolUnitVisible.GetHashCode Xor
                     Me.mboolBaseVisible.GetHashCode Xor
                     Me.mboolProposedVisible.GetHashCode Xor
                     Me.mboolDifferenceVisible.GetHashCode Xor
                     If(Me.marrNodes Is Nothing, 0, Me.marrNodes.Count).GetHashCode
            Return result
        End Function

        ''' <summary>
        ''' Builds text such as "Heat= [Base]:10 [Proposed]:8 [Difference]:-2", with the values
        ''' taken from the subclass strings.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Topic & "= [Base]:" & Me.BaseToString & " [Proposed]:" & Me.ProposedToString & " [Difference]:" & Me.DifferenceToString
        End Function
#End Region
    End Class
End Namespace
