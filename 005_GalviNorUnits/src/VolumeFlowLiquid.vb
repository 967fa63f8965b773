''' <summary>
''' Liquid volume flow. All construction is delegated to AbstractVolumeFlow; this class adds
''' only its base unit and unit lists.
''' </summary>
Public Class VolumeFlowLiquid : Inherits AbstractVolumeFlow

    Public Const Denotation As String = "Volumetric flow (liquid)"

    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            ' The base unit is mEmptyUnit, whose conversions always return Decimal.MaxValue.
            Return VolumeFlowLiquid.Unit.BaseUnit
        End Get
    End Property

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Sub New()
        ' Defaults to zero flow with zero density, expressed in the density base unit.
        Me.New(Decimal.Zero, New Density(Decimal.Zero, Density.Unit.BaseUnit))
    End Sub

    ''' <summary>
    ''' Constructor based on a value and density
    ''' </summary>
    ''' <param name="Value">The value in given unit</param>
    ''' <param name="Density">Density of liquid</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Value As Decimal, ByVal Density As Density)
        MyBase.New(Value, Density)
    End Sub

    ''' <summary>
    ''' Same as the two-argument constructor, with the unit of Value given explicitly.
    ''' </summary>
    Public Sub New(ByVal Value As Decimal, ByVal Density As Density, ByVal Unit As AbstractVolumeFlow.Unit)
        MyBase.New(Value, Density, Unit)
    End Sub


    ''' <summary>
    ''' Copy constructor.
    ''' </summary>
    ''' <param name="Copie">The instance to clone.</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Sub New(ByVal Copie As VolumeFlowLiquid)
        ' The cast selects the base constructor that takes an AbstractVolumeFlow.
        MyBase.New(CType(Copie, AbstractVolumeFlow))
    End Sub


    ''' <summary>
    ''' Constructor based on a Mass and density
    ''' </summary>
    ''' <param name="Value">The value in given unit</param>
    ''' <param name="Density">Density of liquid</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Value As MassFlow, ByVal Density As Density)
        ' Volume is derived from the mass flow and density by the base class.
        MyBase.New(Value, Density)
    End Sub

    ''' <summary>
    ''' Constructor useful to declare operators.
    ''' </summary>
    ''' <param name="Base">The base object.</param>
    ''' <param name="Proposed">The object containing the proposed changes.</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Sub New(ByVal Base As VolumeFlowLiquid, ByVal Proposed As VolumeFlowLiquid)
        ' Merging of Base and Proposed is left to the base class.
        MyBase.New(Base, Proposed)
    End Sub

    ''' <summary>
    ''' Enable the develper to clone the object without knowing what he is cloning.
    ''' </summary>
    ''' <returns>The new instance of the object.</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Overrides Function Clone() As Object
        ' Clones through the copy constructor, so unit, value and density carry over.
        Return New VolumeFlowLiquid(Me)
    End Function

    ''' <summary>
    ''' Represent all unit proper to this measure.
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public MustInherit Shadows Class Unit
        Inherits AbstractVolumeFlow.Unit

        ''' <summary>
        ''' Shadows hides the inherited constant; only index 1 has a named constant here.
        ''' </summary>
        Public Shadows Const DEFAULT_UNITS_LIST_INDEX As Integer = 1

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="Symbol">The symbol.</param>
        ''' <param name="Denotation">The denotation.</param>
        ''' <remarks></remarks>
        ''' <history>
        ''' </history>
        Public Sub New(ByVal Symbol As String, ByVal Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        ''' <summary>
        ''' Represent a list of all unit of this measure
        ''' </summary>
        ''' <value>Il the array of all unit</value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        ''' <history>
        ''' </history>
        Public Overrides ReadOnly Property AllUnits() As IEnumerable(Of AUnit)
            Get
                ' Liquids add no units of their own.
                Return MyBase.AllUnits
            End Get
        End Property

        ''' <summary>
        ''' Represent a list of subset units of this measure, using intenal class list or definition
        ''' </summary>
        ''' <param name="Index"></param>
        ''' <value></value>
        ''' <returns>Retrun array of units based on given index.</returns>
        ''' <remarks></remarks>
        ''' <history>
        ''' </history>
        Public Overrides Overloads ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get
                Dim tmp As IEnumerable(Of AUnit)
                ' Zero and negative indexes return every unit.
                If (Index <= 0) Then
                    tmp = AllUnits
                Else
                    Dim tmpList As New List(Of AUnit)
                    Select Case Index
                        Case 0
                            Return Me.AllUnits
                        Case 1
                            tmpList.Add(AbstractVolumeFlow.Unit.LitrePerMinute)
                            tmpList.Add(AbstractVolumeFlow.Unit.CubicMetrePerHour)
                            tmpList.Add(AbstractVolumeFlow.Unit.USGallonPerMinute)
                            tmpList.Add(AbstractVolumeFlow.Unit.ImpGallonPerMinute)
                        ' Index 2 has no named constant and lists mass units beside litres per
                        ' minute.
                        Case 2
                            tmpList.Add(AbstractVolumeFlow.Unit.KiloPerMinute)
                            tmpList.Add(AbstractVolumeFlow.Unit.PoundsPerMinute)
                            tmpList.Add(AbstractVolumeFlow.Unit.LitrePerMinute)
                    End Select
                    ' Indexes above 2 yield an empty list, not all units.
                    tmp = tmpList
                End If
                Return tmp
            End Get
        End Property

        ''' <summary>
        ''' True is passed as UsesDensity, yet every conversion of this unit still returns
        ''' Decimal.MaxValue.
        ''' </summary>
        Public Shared BaseUnit As Unit = New mEmptyUnit(True)

        ''' <summary>
        ''' Placeholder unit: each conversion ignores its input and returns Decimal.MaxValue, so
        ''' any value passed through it becomes Decimal.MaxValue.
        ''' </summary>
        Protected Class mEmptyUnit : Inherits VolumeFlowLiquid.Unit

            ''' <summary>
            ''' Constructor.
            ''' </summary>
            ''' <remarks></remarks>
            ''' <history>
            ''' </history>
            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("EmptyUnit", "EmptyUnit")
                ' Stored in the inherited flag; it does not change the results of the
                ' conversions below.
                mboolUsesDensity = UsesDensity
            End Sub

            ''' <summary>
            ''' Convert a value from the base unit to the progress unit.
            ''' </summary>
            ''' <param name="Value">The value who will be converted.</param>
            ''' <returns>The Empty constant').</returns>
            ''' <remarks></remarks>
            ''' <history>
            ''' </history>
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Decimal.MaxValue
            End Function

            ''' <summary>
            '''   Converts the value from the given unit to the base unit
            ''' </summary>
            ''' <param name="Value">The value in the given unit.</param>
            ''' <returns>The Empty constant').</returns>
            ''' <history>
            ''' </history>
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Decimal.MaxValue
            End Function

            ''' <summary>
            '''   Converts the value from the base unit to the given unit
            ''' </summary>
            ''' <param name="Value">The value in the base unit.</param>
            ''' <param name="Density">The given Density object</param>
            ''' <returns>The Empty constant').</returns>
            ''' <history>
            ''' </history>
            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                Return Decimal.MaxValue
            End Function
            ''' <summary>
            '''   Converts the value from the given unit to the base unit
            ''' </summary>
            ''' <param name="Value">The value in the given unit.</param>
            ''' <param name="Density">The given Density object</param>
            ''' <returns>The Empty constant').</returns>
            ''' <history>
            ''' </history>
            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                Return Decimal.MaxValue
            End Function

        End Class

    End Class

End Class
