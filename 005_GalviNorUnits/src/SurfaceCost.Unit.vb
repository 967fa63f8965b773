' Defines the units a surface cost can be expressed in. An abstract nested unit type has three
' concrete subclasses, each converting a cost per area to and from dollars per square metre, the
' base unit. Each concrete unit exists once as a shared instance, and AllUnits and Grouping hand
' those instances out in lists. A SurfaceCost keeps its amount in the base unit and calls a unit's
' ToBaseUnit and FromBaseUnit to move between that amount and the unit shown.
Partial Public Class SurfaceCost : Inherits AMeasure
    Public MustInherit Shadows Class Unit : Inherits AMeasure.Unit
        ''' <summary>
        ''' Private, so only the nested concrete units below can create instances; this overload
        ''' takes the symbol text directly.
        ''' </summary>
        Private Sub New(ByVal Symbol As String, ByVal Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub
        ''' <summary>
        ''' Passes an integer symbol index to the base class instead of symbol text; the square-feet
        ''' unit uses this overload.
        ''' </summary>
        Private Sub New(ByVal SymbolIndex As Integer, ByVal Denotation As String)
            MyBase.New(SymbolIndex, Denotation)
        End Sub

#Region "Units methods"

        ''' <summary>
        ''' Builds a new list on every read, so a caller that modifies the list does not change what
        ''' other callers get.
        ''' </summary>
        Public Overrides ReadOnly Property AllUnits As IEnumerable(Of AUnit)
            Get
                Return New Collections.Generic.List(Of AUnit) From {
                    DollarPerSquareMetre,
                    DollarPerSquareFeet,
                    DollarPerSquareCentimetre
                    }
            End Get
        End Property
        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 0
        ''' <summary>
        ''' Index 1 gives only square metre and square feet; every other index, including
        ''' DEFAULT_UNITS_LIST_INDEX 0 and negatives, falls through to the full three-unit list.
        ''' </summary>
        Default Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get
                Dim UnitList = New Collections.Generic.List(Of AUnit)
                Select Case Index
                    Case 1
                        UnitList.Add(DollarPerSquareMetre)
                        UnitList.Add(DollarPerSquareFeet)
                    Case Else
                        Return AllUnits
                End Select
                Return UnitList
            End Get
        End Property

#End Region

        '**************************
        '* Metric
        Public Shared DollarPerSquareMetre As Unit = New mDollarPerSquareMetre

        '**************************
        '* Imperial

        Public Shared DollarPerSquareFeet As Unit = New mDollarPerSquareFeet

        Public Shared DollarPerSquareCentimetre As Unit = New mDollarPerSquareCentimetre

        ''' <summary>
        ''' Shared fields initialise in declaration order, so this must stay below
        ''' DollarPerSquareMetre or it would hold Nothing; every conversion here is defined relative
        ''' to this unit.
        ''' </summary>
        Public Shared Baseunit As Unit = DollarPerSquareMetre

#Region "ConstantConversions"
        Private Const STR_DOLLAR_PER_SQUARE_FEET As Integer = 11061
        Private Const SQUAREMETRE_TO_SQUARECENTIMETRE As Decimal = 10000D
        ''' <summary>
        ''' Square feet per square metre; a cost per area scales inversely with the size of the area
        ''' unit.
        ''' </summary>
        Private Const SQUAREMETRE_TO_SQUAREFEET As Decimal = 10.76D

#End Region

#Region "Sp√©cifique Units"
        Protected Class mDollarPerSquareMetre : Inherits Unit

            Public Sub New()
                MyBase.New("$/m²", "square metre")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function
        End Class
        Protected Class mDollarPerSquareFeet : Inherits Unit

            Public Sub New()
                MyBase.New(STR_DOLLAR_PER_SQUARE_FEET, "square feet")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' Example: 10.76 $/m² in base becomes 10.76 / 10.76 = 1 $/ft².
                Return Value / SQUAREMETRE_TO_SQUAREFEET
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * SQUAREMETRE_TO_SQUAREFEET
            End Function
        End Class
        Protected Class mDollarPerSquareCentimetre : Inherits Unit

            Public Sub New()
                MyBase.New("$/cm²", "square centimetre")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' Example: 50 $/m² becomes 50 / 10000 = 0.005 $/cm².
                Return Value / SQUAREMETRE_TO_SQUARECENTIMETRE
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * SQUAREMETRE_TO_SQUARECENTIMETRE
            End Function
        End Class

#End Region

    End Class
End Class
