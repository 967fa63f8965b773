' Defines two AbstractLineNode kinds for a row that shows a base value, a proposed value and their
' difference. MeasureLineNode keeps AMeasure objects and formats them on demand in the selected
' AUnit with the inherited DecimalPrecision, while StringLineNode keeps texts and returns them
' unchanged. Both override the three ToString properties and UnitType. Their copy constructors
' copy the inherited display settings and build new lists whose elements are shared with the
' source. Both combine their own fields with MyBase.Equals and MyBase.GetHashCode.
Imports GalviNor.Util
Imports GalviNor.Units

Namespace BaseFramework.CustomControl
    ''' <summary>
    ''' Row backed by measures: Base and Proposed are converted into Unit when displayed, and
    ''' Difference returns -1 when they cannot be compared.
    ''' </summary>
    <Serializable()>
Public Class MeasureLineNode
        Inherits AbstractLineNode
#Region "Field(s)"
        Private munitBase As AMeasure
        Private munitProposed As AMeasure
        Private marrUnitsList As List(Of AUnit)
        Private mobjSelectedUnit As AUnit
        Private mstrUnitType As String
        ''' <summary>
        ''' Starts at -1; neither Equals nor the copy constructor uses it, so a copy starts at -1
        ''' again.
        ''' </summary>
        Private mintTag As Integer = -1
        Private mboolIsVariablePrecision As Boolean = False
#End Region

#Region "Property(ies)"
#Region "Base"
        Public Property Base() As AMeasure
            Get
                Return munitBase
            End Get
            Set(value As AMeasure)
                munitBase = value
            End Set
        End Property
#End Region
#Region "Proposed"
        Public Property Proposed() As AMeasure
            Get
                Return munitProposed
            End Get
            Set(value As AMeasure)
                munitProposed = value
            End Set
        End Property
#End Region
#Region "UnitsList"
        Public Property UnitsList() As List(Of AUnit)
            Get
                Return marrUnitsList
            End Get
            Set(value As List(Of AUnit))
                marrUnitsList = value
            End Set
        End Property
#End Region
#Region "Unit"
        Public Property Unit() As AUnit
            Get
                Return mobjSelectedUnit
            End Get
            Set(value As AUnit)
                mobjSelectedUnit = value
            End Set
        End Property

        Public Property Tag() As Integer
            Get
                Return mintTag
            End Get
            Set(value As Integer)
                mintTag = value
            End Set
        End Property
#End Region
#Region "UnitType"
        ''' <summary>
        ''' Fixed at construction, as no setter exists.
        ''' </summary>
        Public Overrides ReadOnly Property UnitType() As String
            Get
                Return mstrUnitType
            End Get
        End Property
#End Region
#Region "toString"
#Region "Base"
        ''' <summary>
        ''' Empty when either the measure or the selected Unit is missing. Otherwise the measure is
        ''' converted, and FormatNumber rounds it to DecimalPrecision digits after the decimal
        ''' point; 12.34 at precision 1 gives 12.3, with grouping and separators following the
        ''' current culture.
        ''' </summary>
        Public Overrides ReadOnly Property BaseToString() As String
            Get
                If munitBase Is Nothing Then
                    Return String.Empty
                End If
                If Unit Is Nothing Then
                    Return String.Empty
                End If

                Return FormatNumber(ValueInUnit(munitBase), DecimalPrecision)
            End Get
        End Property
#End Region
#Region "Proposed"
        Public Overrides ReadOnly Property ProposedToString() As String
            Get
                If munitProposed Is Nothing Then
                    Return String.Empty
                End If
                If Unit Is Nothing Then
                    Return String.Empty
                End If

                Return FormatNumber(ValueInUnit(munitProposed), DecimalPrecision)
            End Get
        End Property
#End Region
#Region "Difference"
        ''' <summary>
        ''' No guard here: every failure in Difference comes back as -1, which formats as -1.0 at
        ''' precision 1.
        ''' </summary>
        Public Overrides ReadOnly Property DifferenceToString() As String
            Get
                Return FormatNumber(Difference, DecimalPrecision)
            End Get
        End Property
#End Region
#End Region

        Public Property VariablePrecision() As Boolean
            Get
                Return mboolIsVariablePrecision
            End Get
            Set(value As Boolean)
                mboolIsVariablePrecision = value
            End Set
        End Property
#End Region

#Region "Constructor(s)"
        ''' <summary>
        ''' UnitsList always starts as an empty list, which Equals relies on when reading Count.
        ''' </summary>
        Public Sub New(UnitType As String)
            munitBase = Nothing
            munitProposed = Nothing
            mobjSelectedUnit = Nothing
            marrUnitsList = New List(Of AUnit)
            mstrUnitType = UnitType
        End Sub
        ''' <summary>
        ''' UnitsList is left empty here, and UnitType defaults to the empty string.
        ''' </summary>
        Public Sub New(Topic As String, Unit As AUnit, Base As AMeasure, Proposed As AMeasure, Optional DecimalPrecision As Integer = 1, Optional UnitType As String = "")
            Me.New(UnitType)
            Me.munitBase = Base
            Me.munitProposed = Proposed
            Me.mobjSelectedUnit = Unit
            Me.DecimalPrecision = DecimalPrecision
            Me.Topic = Topic
        End Sub
        ''' <summary>
        ''' Does not chain to another constructor, so Tag and VariablePrecision keep their defaults.
        ''' Nodes and UnitsList become new lists holding the same elements, so adding to a copy's
        ''' list leaves the source alone. The source's UnitsList must not be Nothing, since the List
        ''' constructor throws on it.
        ''' </summary>
        Public Sub New(value As MeasureLineNode)
            MyBase.BaseLinked = value.BaseLinked
            MyBase.BaseVisible = value.BaseVisible
            MyBase.DecimalPrecision = value.DecimalPrecision
            MyBase.DifferenceVisible = value.DifferenceVisible
            MyBase.ItemIndentation = value.ItemIndentation
            MyBase.ProposedLinked = value.ProposedLinked
            MyBase.ProposedVisible = value.ProposedVisible
            MyBase.Topic = value.Topic
            MyBase.TopicLinked = value.TopicLinked
            MyBase.TopicVisible = value.TopicVisible
            MyBase.UnitVisible = value.UnitVisible
            MyBase.Nodes = If(value.Nodes Is Nothing, Nothing, New List(Of AbstractLineNode)(value.Nodes))

            Me.mstrUnitType = value.mstrUnitType
            Me.munitBase = value.Base
            Me.munitProposed = value.Proposed
            Me.marrUnitsList = New List(Of AUnit)(value.UnitsList)
            Me.mobjSelectedUnit = value.Unit
        End Sub
#End Region

#Region "Methods"
#Region "Difference"
        ''' <summary>
        ''' Converts Proposed and Base into the selected Unit and subtracts Base from Proposed; with
        ''' Base 10 and Proposed 12.5 in that unit the result is 2.5. A pair that
        ''' UnitUtil.AreValidNumbers rejects, a differing CurrentUnitSymbol, a missing Unit or a
        ''' thrown exception all yield -1, and the exception is handed to ExceptionAppend.
        ''' </summary>
        Public Function Difference() As Decimal
            Dim dcmlDifference As Decimal

            Try
                If Not UnitUtil.AreValidNumbers(munitBase, munitProposed) Then
                    Return -1D
                End If
                ' Both measures must report the same current unit symbol; 10 in one unit against
                ' 12.5 in another returns -1 without converting.
                If Not munitBase.CurrentUnitSymbol.Equals(munitProposed.CurrentUnitSymbol) Then
                    Return -1D
                End If
                If Unit Is Nothing Then
                    Return -1D
                End If

                dcmlDifference = ValueInUnit(munitProposed) - ValueInUnit(munitBase)
            Catch ex As Exception
                ExceptionAppend(ex)
                dcmlDifference = -1D
            End Try

            Return dcmlDifference
        End Function

        ''' <summary>
        ''' The measure in the selected Unit. A volume flow's Value shadows AMeasure's, so it is
        ''' called through the AbstractVolumeFlow type, which converts with the flow's density.
        ''' </summary>
        Private Function ValueInUnit(Measure As AMeasure) As Decimal
            If TypeOf (Measure) Is AbstractVolumeFlow Then Return CType(Measure, AbstractVolumeFlow).Value(Unit)
            Return Measure.Value(Unit)
        End Function
#End Region

#Region "Equals"
        ''' <summary>
        ''' Equality covers Base, Proposed, the units list in order, and whatever MyBase.Equals
        ''' compares; the selected Unit, Tag and UnitType are not compared. Anything that is not a
        ''' MeasureLineNode, Nothing included, fails the TypeOf test.
        ''' </summary>
        Public Overrides Function Equals(other As Object) As Boolean
            If Not TypeOf (other) Is MeasureLineNode Then
                Return False
            End If
            Dim local As MeasureLineNode = CType(other, MeasureLineNode)

            If other Is Nothing Then
                Return False
            End If

            ' Base must match on both nodes, and two missing Base values match. Proposed follows
            ' the same rule.
            If munitBase IsNot Nothing OrElse local.Base IsNot Nothing Then
                ' Object.Equals defers to the measure's own Equals when both sides are set.
                If Not Object.Equals(munitBase, local.Base) Then
                    Return False
                End If
            End If

            If munitProposed IsNot Nothing OrElse local.Proposed IsNot Nothing Then
                If Not Object.Equals(munitProposed, local.Proposed) Then
                    Return False
                End If
            End If

            ' Lists must match item by item in the same order, so units A,B against B,A are
            ' unequal.
            If Not marrUnitsList.Count.Equals(local.UnitsList.Count) Then
                Return False
            End If
            For i As Integer = 0 To marrUnitsList.Count - 1
                If Not marrUnitsList(i).Equals(local.UnitsList(i)) Then
                    Return False
                End If
            Next

            If Not MyBase.Equals(other) Then
                Return False
            End If

            Return True
        End Function
#End Region

#Region "GetHashCode"
        ''' <summary>
        ''' XOR of the base hash with each present measure and unit. XOR ignores order and cancels
        ''' pairs, so a list holding the same unit twice contributes nothing, and A,B hashes like
        ''' B,A even though Equals tells them apart.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim intHashCode As Integer = MyBase.GetHashCode

            If munitBase IsNot Nothing Then
                intHashCode = intHashCode Xor munitBase.GetHashCode
            End If
            If munitProposed IsNot Nothing Then
                intHashCode = intHashCode Xor munitProposed.GetHashCode
            End If
            If marrUnitsList IsNot Nothing Then
                For Each objUnit As AUnit In marrUnitsList
                    If objUnit IsNot Nothing Then
                        intHashCode = intHashCode Xor objUnit.GetHashCode
                    End If
                Next
            End If
            ' The selected Unit takes no part in Equals, so it is not hashed.

            Return intHashCode
        End Function
#End Region
#End Region

    End Class

    ''' <summary>
    ''' Row backed by ready-made text: Base, Proposed, Difference and Unit are returned unchanged,
    ''' and DecimalPrecision is stored but not applied by these properties.
    ''' </summary>
    <Serializable()>
Public Class StringLineNode
        Inherits AbstractLineNode

#Region "Field(s)"
        Private mstrBase As String
        Private mstrProposed As String
        Private mstrDifference As String
        Private mstrUnit As String
#End Region

#Region "Property(ies)"
#Region "Base"
        Public Property Base() As String
            Get
                Return mstrBase
            End Get
            Set(value As String)
                mstrBase = value
            End Set
        End Property
#End Region
#Region "Proposed"
        Public Property Proposed() As String
            Get
                Return mstrProposed
            End Get
            Set(value As String)
                mstrProposed = value
            End Set
        End Property
#End Region
#Region "Difference"
        Public Property Difference() As String
            Get
                Return mstrDifference
            End Get
            Set(value As String)
                mstrDifference = value
            End Set
        End Property
#End Region
#Region "Unit"
        Public Property Unit() As String
            Get
                Return mstrUnit
            End Get
            Set(value As String)
                mstrUnit = value
            End Set
        End Property
#End Region
#Region "UnitType"
        ''' <summary>
        ''' Returns the unit text, so UnitType and Unit always agree.
        ''' </summary>
        Public Overrides ReadOnly Property UnitType() As String
            Get
                Return mstrUnit
            End Get
        End Property
#End Region
#Region "toString"
#Region "Base"
        Public Overrides ReadOnly Property BaseToString() As String
            Get
                Return Base
            End Get
        End Property
#End Region
#Region "Proposed"
        Public Overrides ReadOnly Property ProposedToString() As String
            Get
                Return Proposed
            End Get
        End Property
#End Region
#Region "Difference"
        Public Overrides ReadOnly Property DifferenceToString() As String
            Get
                Return Difference
            End Get
        End Property
#End Region
#End Region
#End Region


#Region "Constructor(s)"
        ''' <summary>
        ''' Every string starts empty rather than Nothing because Equals and GetHashCode call
        ''' methods on all four fields; setting any of them to Nothing makes those calls throw.
        ''' </summary>
        Public Sub New()
            mstrBase = ""
            mstrProposed = ""
            mstrDifference = ""
            mstrUnit = ""
        End Sub
        Public Sub New(Topic As String, Unit As String, Base As String, Proposed As String, Optional Difference As String = "", Optional DecimalPrecision As Integer = 1)
            Me.New()
            Me.mstrBase = Base
            Me.mstrProposed = Proposed
            Me.mstrDifference = Difference
            Me.DecimalPrecision = DecimalPrecision
            Me.Topic = Topic
            mstrUnit = Unit
        End Sub
        ''' <summary>
        ''' Copies the same inherited settings as MeasureLineNode's copy constructor, and Nodes
        ''' becomes a new list of the same child nodes.
        ''' </summary>
        Public Sub New(value As StringLineNode)
            MyBase.BaseLinked = value.BaseLinked
            MyBase.BaseVisible = value.BaseVisible
            MyBase.DecimalPrecision = value.DecimalPrecision
            MyBase.DifferenceVisible = value.DifferenceVisible
            MyBase.ItemIndentation = value.ItemIndentation
            MyBase.ProposedLinked = value.ProposedLinked
            MyBase.ProposedVisible = value.ProposedVisible
            MyBase.Topic = value.Topic
            MyBase.TopicLinked = value.TopicLinked
            MyBase.TopicVisible = value.TopicVisible
            MyBase.UnitVisible = value.UnitVisible
            MyBase.Nodes = If(value.Nodes Is Nothing, Nothing, New List(Of AbstractLineNode)(value.Nodes))

            MyBase.UnitVisible = value.UnitVisible
            Me.mstrUnit = value.Unit
            Me.mstrBase = value.Base
            Me.mstrProposed = value.Proposed
            Me.mstrDifference = value.Difference
        End Sub
#End Region

#Region "Methods"
#Region "Equals"
        ''' <summary>
        ''' String.Equals compares ordinally and case-sensitively, so "5.0" against "5", or "m"
        ''' against "M", makes the nodes unequal.
        ''' </summary>
        Public Overrides Function Equals(other As Object) As Boolean
            If Not TypeOf (other) Is StringLineNode Then
                Return False
            End If
            Dim local As StringLineNode = CType(other, StringLineNode)

            If other Is Nothing Then
                Return False
            End If

            If Not mstrBase.Equals(local.Base) Then
                Return False
            End If
            If Not mstrProposed.Equals(local.Proposed) Then
                Return False
            End If
            If Not mstrDifference.Equals(local.Difference) Then
                Return False
            End If
            If Not mstrUnit.Equals(local.Unit) Then
                Return False
            End If

            If Not MyBase.Equals(local) Then
                Return False
            End If

            Return True
        End Function
#End Region

#Region "GetHashCode"
        Public Overrides Function GetHashCode() As Integer
            ' Two fields with identical text cancel under XOR: with Base and Proposed both "5",
            ' the hash is the same as if neither were included.
            Return MyBase.GetHashCode Xor mstrBase.GetHashCode Xor mstrProposed.GetHashCode Xor mstrDifference.GetHashCode Xor mstrUnit.GetHashCode
        End Function
#End Region
#End Region

    End Class

End Namespace
