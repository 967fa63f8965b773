''' <summary>
''' Implements a length unit of measure
''' </summary>
''' <remarks>Units : millimetre, centimetre, metre, inches, foot</remarks>
Public Class Length : Inherits AMeasure

    Public Const Denotation As String = "Length"
    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            Return Unit.BaseUnit
        End Get
    End Property

    ''' <summary>
    ''' A bare number is taken as millimetres, so New Length(25.4) holds 25.4 mm, and New Length()
    ''' holds 0 mm.
    ''' </summary>
    Public Sub New(ByVal value As Decimal)
        Me.New(value, Unit.BaseUnit)
    End Sub

    Public Sub New(ByVal Value As Decimal, ByVal Unit As Unit)
        MyBase.New(Value, Unit)
    End Sub

    ''' <summary>
    ''' Copies both the value and the source's current unit. The CType narrows the inherited unit
    ''' field back to a Length unit, so the copy reports its value in the same unit as the original.
    ''' </summary>
    Public Sub New(ByVal Copie As Length)
        Me.New(Copie.Value, CType(Copie.mobjCurrentUnit, Unit))
    End Sub

    Public Sub New()
        Me.New(0)
    End Sub

    ''' <summary>
    ''' The clone goes through the copy constructor, so it is a separate Length with the same value
    ''' and unit.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Return New Length(Me)
    End Function

    ''' <summary>
    ''' Wraps the Null_De sentinel as a Length in millimetres. This is the same marker that Convert
    ''' returns when a unit is missing.
    ''' </summary>
    Public Shared Function Null() As Length
        Return New Length(Null_De)
    End Function

    ''' <summary>
    ''' Converts by building a temporary Length in From and reading it back in To. For example, 2
    ''' with From Inch is 50.8 mm in the base unit, which reads as 5.08 in Centimetre. If either
    ''' unit is Nothing, the result is Null_De rather than an exception.
    ''' </summary>
    Public Shared Function Convert(ByVal value As Decimal, ByVal From As Unit, ByVal [To] As Unit) As Decimal
        If From Is Nothing Or [To] Is Nothing Then
            Return Null_De
        Else
            Return New Length(value, From).Item([To])
        End If
    End Function

    ''' <summary>
    ''' NaN becomes the Null_De sentinel on the way in, and a sentinel Value comes back out as
    ''' Double.NaN, so NaN passes through unchanged. CDec throws OverflowException for an infinite
    ''' Double or one outside Decimal range.
    ''' </summary>
    Public Shared Function Convert(ByVal value As Double, ByVal From As Unit, ByVal [To] As Unit) As Double
        If From Is Nothing Or [To] Is Nothing Then
            Return Null_Do
        Else

            Dim x As Decimal
            If Double.IsNaN(value) Then
                x = Null_De
            Else
                x = CDec(value)
            End If

            Dim buf As New Length(x, From)
            If buf.Value = Null_De Then
                Return Double.NaN
            Else
                Return CDbl(buf.Item([To]))
            End If

        End If

    End Function

    ''' <summary>
    ''' Represents a unit of length
    ''' </summary>
    Public MustInherit Class Unit : Inherits AMeasure.Unit

        Public Shared Millimetre As Unit = New mMillimetre
        Public Shared Centimetre As Unit = New mCentimetre
        Public Shared Metre As Unit = New mMetre
        Public Shared Inch As Unit = New mInches
        Public Shared Foot As Unit = New mFoot

        ''' <summary>
        ''' These integer symbol indices are passed to the index constructor, while the metric units
        ''' pass their symbol strings directly.
        ''' </summary>
        Private Const STR_INCH As Integer = 150
        Private Const STR_FOOT As Integer = 151
        ''' <summary>
        ''' Shared initializers run in declaration order, so this line must stay below Millimetre;
        ''' placed above it, BaseUnit would be set to Nothing.
        ''' </summary>
        Public Shared BaseUnit As Unit = Millimetre

        ''' <summary>
        ''' Each factor is the number of millimetres in one unit. ToBaseUnit multiplies by it and
        ''' FromBaseUnit divides by it, so 1 ft becomes 304.8 mm, and 304.8 mm reads back as 1 ft.
        ''' </summary>
        Private Const MILLIMETRE_IN_METRE As Decimal = 1000
        Private Const MILLIMETRE_IN_CENTIMETRE As Decimal = 10
        Private Const MILLIMETRE_IN_INCH As Decimal = 25.4D
        Private Const MILLIMETRE_IN_FOOT As Decimal = 304.8D

        ''' <summary>
        ''' Gets all units Of the measures
        ''' </summary>
        Public Overrides ReadOnly Property AllUnits() As IEnumerable(Of AUnit)
            Get
                ' A new list is built on every read, so a caller that edits the returned list does
                ' not affect later reads.
                Dim mycoll As List(Of AUnit) = New List(Of AUnit)
                mycoll.Add(Millimetre)
                mycoll.Add(Centimetre)
                mycoll.Add(Metre)
                mycoll.Add(Inch)
                mycoll.Add(Foot)
                Return mycoll
            End Get
        End Property

        ''' <summary>
        ''' Gets Units grouping
        ''' </summary>
        ''' <param name="Index">Index of the group</param>
        Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get
                Dim mycoll As List(Of AUnit) = New List(Of AUnit)
                ' Group 1 pairs millimetre with inch, and group 2 adds metre and foot. Any other
                ' index, including zero and negatives, falls back to all five units.
                Select Case Index
                    Case 1
                        mycoll.Add(Millimetre)
                        mycoll.Add(Inch)
                    Case 2
                        mycoll.Add(Millimetre)
                        mycoll.Add(Metre)
                        mycoll.Add(Inch)
                        mycoll.Add(Foot)
                    Case Else
                        Return Me.AllUnits
                End Select
                Return mycoll
            End Get
        End Property

        ''' <summary>
        ''' Both constructors are private, so the only unit objects are the nested classes below,
        ''' created once each through the shared fields.
        ''' </summary>
        Private Sub New(ByVal Symbol As String, ByVal Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        Private Sub New(ByVal SymbolIndex As Integer, ByVal Denotation As String)
            MyBase.New(SymbolIndex, Denotation)
        End Sub

        ''' <summary>
        ''' Millimetre is the base unit, so both conversions return the value unchanged.
        ''' </summary>
        Protected Class mMillimetre : Inherits Unit
            Public Sub New()
                MyBase.New("mm", "Millimetre")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function
        End Class

        Protected Class mCentimetre : Inherits Unit
            Public Sub New()
                MyBase.New("cm", "Centimetre")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / MILLIMETRE_IN_CENTIMETRE
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * MILLIMETRE_IN_CENTIMETRE
            End Function
        End Class

        Protected Class mMetre
            Inherits Unit

            Public Sub New()
                MyBase.New("m", "Metre")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / MILLIMETRE_IN_METRE
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * MILLIMETRE_IN_METRE
            End Function
        End Class

        Protected Class mInches
            Inherits Unit

            Public Sub New()
                MyBase.New(STR_INCH, "Inches")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / MILLIMETRE_IN_INCH
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * MILLIMETRE_IN_INCH
            End Function
        End Class

        Protected Class mFoot
            Inherits Unit

            Public Sub New()
                MyBase.New(STR_FOOT, "Foot")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / MILLIMETRE_IN_FOOT
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * MILLIMETRE_IN_FOOT
            End Function
        End Class

    End Class

End Class
