''' <summary>
''' Classe definissant une surface d'un objet
''' </summary>
''' <remarks></remarks>
Public Class Surface
    Inherits AMeasure

    Public Const Denotation As String = "Surface"

    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            Return Surface.Unit.Baseunit
        End Get
    End Property

#Region "Constructors"
    ''' <summary>
    ''' Initialise la nouvelle surface avec la valeur donnee
    ''' dans l'unité de base soit le m²
    ''' la surface.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Value As Decimal)
        ' The value is taken as square metres.
        Me.New(Value, Surface.Unit.Baseunit)
    End Sub

    ''' <summary>
    ''' Initialise une nouvelle surface
    ''' </summary>
    ''' <param name="Value">La valeur exprimee dans l'unite donnee</param>
    ''' <param name="Unit">Surface.Unit exprimant l'unite de la valeur</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Value As Decimal, ByVal Unit As Surface.Unit)
        MyBase.New(Value, Unit)
    End Sub

    ''' <summary>
    ''' Initialise une nouvelle copie de la surface donnee
    ''' </summary>
    ''' <param name="Copie"></param>
    ''' <remarks>Les copies peuvent etre exprimees dans des unites distinctes, en comparant est de fait possible
    ''' les surfaces avec des unités distinctes pas elles mêmes.</remarks>
    Public Sub New(ByVal Copie As Surface)
        ' The copy is rebuilt from the source's value and unit, so it keeps the same unit.
        MyClass.New(Copie.Value, CType(Copie.mobjCurrentUnit, Surface.Unit))
    End Sub

    Public Sub New()
        ' Zero square metres.
        MyClass.New(Decimal.Zero)
    End Sub

    Public Sub New(ByVal Base As Surface, ByVal Proposed As Surface)
        MyBase.New(Base, Proposed)
    End Sub
#End Region

#Region "氘ｽmulation de Cloneable"
    Public Overrides Function Clone() As Object
        ' Cloning goes through the copy constructor, so the clone keeps the unit.
        Return New Surface(Me)
    End Function
#End Region

#Region "来mulation de IEquatable(Of Surface)"
    Public Overloads Shared Function Null() As Surface
        ' A surface holding the invalid-value sentinel, in square metres.
        Return New Surface(UnitUtil.cInvalidValue)
    End Function
    Public Overloads Function Equals(ByVal value As Object) As Boolean
        If value Is Nothing Then
            Return False
        End If
        If Not TypeOf (value) Is Surface Then
            Return False
        Else
            Dim equivalent As Surface
            equivalent = CType(value, Surface)
            ' Equal areas are equal whatever unit each one is shown in.
            Return Me.mdecValueBaseUnit.Equals(equivalent.mdecValueBaseUnit)
        End If
    End Function
#End Region

    ''' <summary>
    ''' The result is in the unit of this instance, with the argument converted into it.
    ''' Example: 10 m² + 10.76 ft² = 11 m². A Nothing or invalid operand gives an invalid
    ''' surface in square metres.
    ''' </summary>
    Public Function Add(ByVal value As Surface) As Surface
        If value Is Nothing Then
            Return New Surface(UnitUtil.cInvalidValue)
        End If
        If Not UnitUtil.AreValidNumbers(Me.mdecValueBaseUnit, value.mdecValueBaseUnit) Then
            Return New Surface(UnitUtil.cInvalidValue)
        Else
            Return New Surface(Me.Value(mobjCurrentUnit) + value.Value(mobjCurrentUnit), mobjCurrentUnit)
        End If
    End Function
    ''' <summary>
    ''' Same rules as Add. The argument is converted into the unit of this instance before
    ''' subtracting.
    ''' </summary>
    Public Function Substract(ByVal value As Surface) As Surface
        If value Is Nothing Then
            Return New Surface(UnitUtil.cInvalidValue)
        End If
        If Not UnitUtil.AreValidNumbers(Me.mdecValueBaseUnit, value.mdecValueBaseUnit) Then
            Return New Surface(UnitUtil.cInvalidValue)
        Else
            Return New Surface(Me.Value(mobjCurrentUnit) - value.Value(mobjCurrentUnit), mobjCurrentUnit)
        End If
    End Function
    ''' <summary>
    ''' The left operand must not be Nothing, since the call is made on it. A Nothing right
    ''' operand gives an invalid surface.
    ''' </summary>
    Public Shared Operator +(ByVal value1 As Surface, ByVal value2 As Surface) As Surface

        Return value1.Add(value2)
    End Operator
    Public Shared Operator -(ByVal value1 As Surface, ByVal value2 As Surface) As Surface

        Return value1.Substract(value2)
    End Operator
    ''' <summary>
    ''' Retourne l'unité correspondante de SurfaceCost implantée
    ''' dans le Facilities Manager
    ''' </summary>
    ''' <param name="surfaceUnit"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToSurfaceCostUnit(ByVal surfaceUnit As Surface.Unit) As SurfaceCost.Unit
        ' Units are matched by symbol string, not by instance, so any unit with one of these
        ' symbols maps. Any other symbol throws.
        Select Case surfaceUnit.Symbol
            Case Surface.Unit.SquareMetre.Symbol
                Return SurfaceCost.Unit.DollarPerSquareMetre
            Case Surface.Unit.SquareCentimetre.Symbol
                Return SurfaceCost.Unit.DollarPerSquareCentimetre
            Case Surface.Unit.SquareFeet.Symbol
                Return SurfaceCost.Unit.DollarPerSquareFeet
            Case Else
                Throw New InvalidOperationException("SurfaceUnit cannot be converter to SurfaceCostUnit please verify converter.")
        End Select
    End Function

    ''' <summary>
    ''' Convertit la source en l'unite exprimee en source vers le format effectif
    ''' vers TypeEffectif
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="From"></param>
    ''' <param name="To"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Convert(ByVal value As Decimal, ByVal From As Surface.Unit, ByVal [To] As Surface.Unit) As Decimal
        ' A missing unit gives the invalid-value sentinel rather than an exception.
        If From Is Nothing Or [To] Is Nothing Then
            Return UnitUtil.cInvalidValue
        End If
        ' Example: 5 m² to ft² gives 5 × 10.76 = 53.8.
        Return New Surface(value, From).Value([To])
    End Function
    ''' <summary>
    ''' Convertit la source en l'unite exprimee en source vers le format effectif
    ''' vers TypeEffectif
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="From"></param>
    ''' <param name="To"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Convert(ByVal value As Double, ByVal From As Surface.Unit, ByVal [To] As Surface.Unit) As Double
        Dim sourceValue As Surface

        If From Is Nothing Or [To] Is Nothing Then
            Return UnitUtil.cInvalidValue
        End If
        Dim decValue As Decimal
        ' Double.NaN has no Decimal form, so it is carried as the cNaN sentinel and turned
        ' back into Double.NaN below.
        If Double.IsNaN(value) Then
            decValue = UnitUtil.cNaN
        Else
            ' Infinity, or a magnitude beyond the Decimal range, raises OverflowException
            ' here.
            decValue = value
        End If
        sourceValue = New Surface(decValue, From)

        If sourceValue.Value = UnitUtil.cNaN Then
            Return Double.NaN
        End If
        ' The Decimal result widens to Double on return.
        Return sourceValue.Value([To])
    End Function


#Region "Definition des unites pour les surfaces existantes"
    Public MustInherit Class Unit
        Inherits AMeasure.Unit
        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 0

        ''' <summary>
        ''' Baseunit is declared below these. Shared fields initialise in textual order, so
        ''' moving it above SquareMetre would leave it Nothing.
        ''' </summary>
        Public Shared SquareMetre As Unit = New mSquareMetre
        Public Shared SquareFeet As Unit = New mSquareFeet
        Public Shared SquareCentimetre As Unit = New mSquareCentimetre

        ''' <summary>
        ''' One square metre is 10,000 cm² and is taken as 10.76 ft².
        ''' </summary>
        Private Const SQUAREMETRE_TO_SQUARECENTIMETRE As Decimal = 10000D
        Private Const SQUAREMETRE_TO_SQUAREFEET As Decimal = 10.76D

        ''' <summary>
        ''' Passed to the base constructor as a symbol index, not as a symbol string.
        ''' </summary>
        Private Const STR_SQUARE_FEET As Integer = 11060

        Public Overrides ReadOnly Property AllUnits() As System.Collections.Generic.IEnumerable(Of AUnit)
            Get
                ' A new list is built on each call, so callers may change it without affecting
                ' the shared units.
                Return New List(Of AUnit) From {SquareMetre, SquareFeet, SquareCentimetre}
            End Get
        End Property
        ''' <summary>
        ''' Retourne le groupe d'unités correspondant à l'index
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As System.Collections.Generic.IEnumerable(Of AUnit)
            Get
                Dim newGroup As New List(Of AUnit)
                ' Index 1 gives square metres and square feet. Any other index, including zero
                ' and negatives, gives all units.
                Select Case Index
                    Case 1
                        newGroup.Add(Me.SquareMetre)
                        newGroup.Add(Me.SquareFeet)
                    Case Else
                        Return Me.AllUnits
                End Select
                Return newGroup
            End Get
        End Property

        ''' <summary>
        ''' Unite de base exprimee en metre carre et valeur transmise au constructeur 
        ''' par defaut.
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Baseunit As Unit = SquareMetre

        Private Sub New(ByVal Symbol As String, ByVal Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub
        Private Sub New(ByVal SymbolIndex As Integer, ByVal Denotation As String)
            MyBase.New(SymbolIndex, Denotation)
        End Sub

        Protected Class mSquareMetre
            Inherits Unit
            Sub New()
                MyBase.New("m²", "square metre")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function
        End Class

        Protected Class mSquareFeet
            Inherits Unit
            Sub New()
                MyBase.New(STR_SQUARE_FEET, "square feet")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * SQUAREMETRE_TO_SQUAREFEET
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / SQUAREMETRE_TO_SQUAREFEET
            End Function
        End Class

        Protected Class mSquareCentimetre
            Inherits Unit
            Sub New()
                MyBase.New("cm²", "square centimetre")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * SQUAREMETRE_TO_SQUARECENTIMETRE
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / SQUAREMETRE_TO_SQUARECENTIMETRE
            End Function
        End Class
    End Class
#End Region
End Class
