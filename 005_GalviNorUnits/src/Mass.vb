''' <summary>
''' Implements a Mass unit of measure 
''' </summary>
''' <remarks>Units : Milligram, Gram, Kilogram, MetricTon</remarks>
Public Class Mass : Inherits AMeasure

    Public Const Denotation As String = "Mass"
    ''' <summary>
    ''' Kilogram is the base unit. The default constructor stores kilograms, and every factor below
    ''' is stated per kilogram.
    ''' </summary>
    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            Return Unit.BaseUnit
        End Get
    End Property

    ''' <summary>
    ''' A bare number is taken as kilograms, and New Mass() holds 0 kg.
    ''' </summary>
    Public Sub New(ByVal value As Decimal)
        Me.New(value, Unit.BaseUnit)
    End Sub

    Public Sub New(ByVal Value As Decimal, ByVal Unit As Unit)
        MyBase.New(Value, Unit)
    End Sub

    ''' <summary>
    ''' Copies both the value and the current unit. The CType narrows the inherited unit field to a
    ''' Mass unit so that the copy keeps the original's unit.
    ''' </summary>
    Public Sub New(ByVal Copie As Mass)
        Me.New(Copie.Value, CType(Copie.mobjCurrentUnit, Unit))
    End Sub

    Public Sub New()
        Me.New(0)
    End Sub

    Public Overrides Function Clone() As Object
        Return New Mass(Me)
    End Function

    ''' <summary>
    ''' Returns the Null_De sentinel as a Mass in kilograms, which is the same marker Convert
    ''' returns when a unit is Nothing.
    ''' </summary>
    Public Shared Function Null() As Mass
        Return New Mass(Null_De)
    End Function

    ''' <summary>
    ''' Converts through a temporary Mass. For example, 3000 with From Pounds is divided by 2.20462,
    ''' giving about 1360.78 kg; read in MetricTon, that is multiplied by 0.001, giving about
    ''' 1.36078.
    ''' </summary>
    Public Shared Function Convert(ByVal value As Decimal, ByVal From As Unit, ByVal [To] As Unit) As Decimal
        If From Is Nothing Or [To] Is Nothing Then
            Return Null_De
        Else
            Return New Mass(value, From).Item([To])
        End If
    End Function

    ''' <summary>
    ''' NaN is mapped to the Null_De sentinel, and a sentinel Value is returned as Double.NaN, so
    ''' NaN passes through unchanged. CDec throws OverflowException for an infinite Double or one
    ''' outside Decimal range.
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

            Dim buf As New Mass(x, From)
            If buf.Value = Null_De Then
                Return Double.NaN
            Else
                Return CDbl(buf.Item([To]))
            End If

        End If

    End Function

    ''' <summary>
    ''' Represents a Mass unit
    ''' </summary>
    Public MustInherit Class Unit : Inherits AMeasure.Unit

        Public Shared Milligram As Unit = New mMilligram
        Public Shared Gram As Unit = New mGram
        Public Shared Kilogram As Unit = New mKiloGram
        Public Shared MetricTon As Unit = New mMetricTon
        Public Shared USTon As Unit = New mUSTon
        Public Shared KiloTon As Unit = New mKiloTon
        Public Shared MegaTon As Unit = New mMegaTon
        Public Shared Pounds As Unit = New mPounds
        Public Shared KiloPounds As Unit = New mKiloPounds

        ''' <summary>
        ''' Shared initializers run in declaration order, so this line must follow Kilogram;
        ''' otherwise BaseUnit would be Nothing.
        ''' </summary>
        Public Shared BaseUnit As Unit = Kilogram

        ''' <summary>
        ''' Each constant is how many of that unit make one kilogram. FromBaseUnit multiplies the
        ''' kilogram value by it and ToBaseUnit divides by it, so 2 kg reads as 2,000,000 mg, and
        ''' 1500 kg reads as 1.5 t.
        ''' </summary>
        Private Const MILLIGRAM_IN_KILO As Decimal = 1000000
        Private Const GRAM_IN_KILO As Decimal = 1000
        Private Const METRICTON_IN_KILO As Decimal = 0.001D
        Private Const KILOTON_IN_KILO As Decimal = 0.000001D
        Private Const MEGATON_IN_KILO As Decimal = 0.000000001D
        Private Const IMPERIALTON_IN_KILO As Decimal = 0.000984206528D
        ''' <summary>
        ''' mUSTon uses this short-ton factor, so 1000 kg reads as 1.10231 in that unit.
        ''' </summary>
        Private Const SHORTTON_IN_KILO As Decimal = 0.00110231D
        ''' <summary>
        ''' The pound and kilopound factors differ by exactly 1000, so 1 kg reads as 2.20462 lb or
        ''' as 0.00220462 klb.
        ''' </summary>
        Private Const POUND_IN_KILO As Decimal = 2.20462D
        Private Const KILOPOUND_IN_KILO As Decimal = 0.00220462D

        ''' <summary>
        ''' Gets all units Of the measures
        ''' </summary>
        Public Overrides ReadOnly Property AllUnits() As IEnumerable(Of AUnit)
            Get
                ' Returns a fresh list of all nine units in the same order as the shared fields
                ' above.
                Dim mycoll As List(Of AUnit) = New List(Of AUnit)
                mycoll.Add(Milligram)
                mycoll.Add(Gram)
                mycoll.Add(Kilogram)
                mycoll.Add(MetricTon)
                mycoll.Add(USTon)
                mycoll.Add(KiloTon)
                mycoll.Add(MegaTon)
                mycoll.Add(Pounds)
                mycoll.Add(KiloPounds)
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
                ' Indices 1 to 6 select fixed subsets. For example, group 3 is metric ton and US
                ' ton, and group 5 adds kiloton and megaton. Group 6 lists kilogram, gram and
                ' milligram from largest to smallest, followed by pounds. Any other index,
                ' including zero and negatives, returns every unit.
                Select Case Index

                    Case 1
                        mycoll.Add(Kilogram)
                        mycoll.Add(Pounds)

                    Case 2
                        mycoll.Add(Kilogram)
                        mycoll.Add(Pounds)
                        mycoll.Add(KiloPounds)

                    Case 3
                        mycoll.Add(MetricTon)
                        mycoll.Add(USTon)

                    Case 4
                        mycoll.Add(Kilogram)
                        mycoll.Add(MetricTon)
                        mycoll.Add(Pounds)
                        mycoll.Add(USTon)

                    Case 5
                        mycoll.Add(MetricTon)
                        mycoll.Add(USTon)
                        mycoll.Add(KiloTon)
                        mycoll.Add(MegaTon)

                    Case 6
                        mycoll.Add(Kilogram)
                        mycoll.Add(Gram)
                        mycoll.Add(Milligram)
                        mycoll.Add(Pounds)

                    Case Else
                        Return Me.AllUnits

                End Select
                Return mycoll
            End Get
        End Property

        ''' <summary>
        ''' Mass units have only the symbol-string constructor, so every unit below passes its
        ''' symbol literally.
        ''' </summary>
        Private Sub New(ByVal Symbol As String, ByVal Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        ''' <summary>
        ''' Milligram divides on the way into the base, so 500,000 mg becomes 0.5 kg.
        ''' </summary>
        Protected Class mMilligram : Inherits Unit
            Public Sub New()
                MyBase.New("mg", "Milligram")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * MILLIGRAM_IN_KILO
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / MILLIGRAM_IN_KILO
            End Function
        End Class

        Protected Class mGram
            Inherits Unit

            Public Sub New()
                MyBase.New("g", "Gram")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * GRAM_IN_KILO
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / GRAM_IN_KILO
            End Function
        End Class

        ''' <summary>
        ''' Kilogram is the base unit, so both conversions return the value unchanged.
        ''' </summary>
        Protected Class mKiloGram
            Inherits Unit

            Public Sub New()
                MyBase.New("kg", "Kilogram")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function
        End Class

        Protected Class mMetricTon
            Inherits Unit

            Public Sub New()
                MyBase.New("t", "MetricTon")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * METRICTON_IN_KILO
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / METRICTON_IN_KILO
            End Function
        End Class

        ''' <summary>
        ''' Uses the short-ton factor. ToBaseUnit divides by 0.00110231, so 1.10231 in this unit
        ''' becomes 1000 kg.
        ''' </summary>
        Protected Class mUSTon
            Inherits Unit

            Public Sub New()
                MyBase.New("t (us)", "USTon")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * SHORTTON_IN_KILO
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / SHORTTON_IN_KILO
            End Function
        End Class

        Protected Class mPounds
            Inherits Unit

            Public Sub New()
                MyBase.New("lb", "Pounds")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * POUND_IN_KILO
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / POUND_IN_KILO
            End Function
        End Class

        ''' <summary>
        ''' ToBaseUnit divides by 0.00220462, so 4.40924 klb becomes 2000 kg.
        ''' </summary>
        Protected Class mKiloPounds
            Inherits Unit

            Public Sub New()
                MyBase.New("klb", "KiloPounds")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * KILOPOUND_IN_KILO
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / KILOPOUND_IN_KILO
            End Function
        End Class

        ''' <summary>
        ''' ToBaseUnit divides by 0.000001, so 1 kt becomes 1,000,000 kg. FromBaseUnit multiplies by
        ''' the same factor, so the reverse trip reads 1 again.
        ''' </summary>
        Protected Class mKiloTon
            Inherits Unit

            Public Sub New()
                MyBase.New("kt", "KiloTon")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * KILOTON_IN_KILO
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / KILOTON_IN_KILO
            End Function
        End Class

        ''' <summary>
        ''' Decimal stores the 0.000000001 factor exactly, so 1 Mt becomes 1,000,000,000 kg and
        ''' reads back as 1 without rounding.
        ''' </summary>
        Protected Class mMegaTon
            Inherits Unit

            Public Sub New()
                MyBase.New("Mt", "MegaTon")
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * MEGATON_IN_KILO
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / MEGATON_IN_KILO
            End Function
        End Class

    End Class
End Class
