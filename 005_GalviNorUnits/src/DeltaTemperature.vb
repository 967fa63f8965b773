''' <summary>
''' A temperature difference with the Celsius degree as base. Because it is a difference,
''' conversions only scale and never add an absolute-scale offset.
''' </summary>
Public Class DeltaTemperature
    Inherits AMeasure

#Region "Constantes"
    ''' <summary>
    ''' Cette constante correspond à la dénomination de température
    ''' </summary>
    ''' <remarks></remarks>
    Public Const Denotation As String = "Delta temperature"
#End Region

#Region "Variables"
    ''' <summary>
    ''' Retourne l'unité de base de la différence de température
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property GetBaseUnit() As GalviNor.Units.AMeasure.Unit
        Get
            Return Unit.BaseUnit
        End Get
    End Property
#End Region

#Region "Constructeurs et Identity"

    Public Sub New(ByVal value As Decimal)
        ' A bare value is taken as a Celsius difference.
        Me.New(value, Unit.BaseUnit)
    End Sub

    Public Sub New(ByVal value As Decimal, ByVal unit As Unit)
        MyBase.New(value, CType(unit, AMeasure.Unit))
    End Sub

    Public Sub New(ByVal copie As DeltaTemperature)
        Me.New(copie.Value, CType(copie.mobjCurrentUnit, Unit))
    End Sub

    Public Sub New()
        Me.New(Decimal.Zero)
    End Sub

    Public Sub New(ByVal Temperature As Temperature, ByVal TempUnit As Temperature.Unit, ByVal DeltaUnit As DeltaTemperature.Unit)
        ' The number read in TempUnit is relabelled in DeltaUnit with no conversion between
        ' them. For example, 25 read in °C with DeltaUnit Fahrenheit becomes a 25 °F
        ' difference.
        Me.New(Temperature.Value(TempUnit), DeltaUnit)
    End Sub

    Public Sub New(ByVal Copie As DeltaTemperature, ByVal Decimales As Integer)

        ' Math.Round on Decimal rounds half to even, so 2.345 to 2 decimals gives 2.34.
        ' Decimales must lie in 0..28, or ArgumentOutOfRangeException is thrown.
        Me.New(System.Math.Round(Copie.Value, Decimales), CType(Copie.mobjCurrentUnit, Unit))

    End Sub

    Public Sub New(ByVal Base As DeltaTemperature, ByVal Proposed As DeltaTemperature)
        MyBase.New(Base, Proposed)
    End Sub

#End Region

#Region "Fonctions partagées"
    Public Overrides Function Clone() As Object
        Return New DeltaTemperature(Me)
    End Function

    ''' <summary>
    ''' Initialise une instance avec une valeur NULL (AUnit.NO_VALUE)
    ''' </summary>
    ''' <returns>nouvelle instance de DeltaTemperature avec une valeur nulle</returns>
    ''' <remarks></remarks>
    Public Shared Function Null() As DeltaTemperature
        ' Marks a missing difference with the NO_VALUE sentinel in the base unit.
        Return New DeltaTemperature(AUnit.NO_VALUE)
    End Function

    ''' <summary>
    ''' Convertit une valeur dans l'unité fournie à une autre. 
    ''' </summary>
    ''' <param name="value">Valeur à convertir</param>
    ''' <param name="From">Unité source</param>
    ''' <param name="To">Unité cible</param>
    ''' <returns>Valeur convertie dans l'unité fournie</returns>
    ''' <remarks></remarks>
    Shared Function Convert(ByVal value As Decimal, ByVal From As Unit, ByVal [To] As Unit) As Decimal

        ' A Nothing unit on either side yields NOT_APPLICABLE rather than an exception.
        If From Is Nothing Or [To] Is Nothing Then Return AUnit.NOT_APPLICABLE

        Return New DeltaTemperature(value, From).Value([To])

    End Function

    ''' <summary>
    ''' Convertit une valeur dans l'unité fournie à une autre. 
    ''' </summary>
    ''' <param name="value">Valeur à convertir</param>
    ''' <param name="From">Unité source</param>
    ''' <param name="To">Unité cible</param>
    ''' <returns>Valeur convertie dans l'unité fournie</returns>
    ''' <remarks></remarks>
    Shared Function Convert(ByVal value As Double, ByVal From As Unit, ByVal [To] As Unit) As Double

        If From Is Nothing Or [To] Is Nothing Then Return AUnit.NOT_APPLICABLE

        ' NaN enters as AUnit.NO_VALUE. CDec throws OverflowException for infinities or for
        ' magnitudes outside the Decimal range.
        Dim myDeltaTemperature As New DeltaTemperature(If(Double.IsNaN(value), AUnit.NO_VALUE, CDec(value)), From)

        ' A missing value leaves as NaN rather than as the NO_VALUE number.
        If myDeltaTemperature.Value = AUnit.NO_VALUE Then Return Double.NaN

        Return myDeltaTemperature.Value([To])

    End Function
#End Region

#Region "Classes imbriquées"
    Public MustInherit Class Unit
        Inherits AMeasure.Unit

#Region "Constantes"
        ''' <summary>
        ''' Grouping que l'on choisi par défaut dans les listes d'unités
        ''' </summary>
        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 1
#End Region

#Region "Énumération"
        Public Shared Celsius As Unit = New mCelsius()
        Public Shared Fahrenheit As Unit = New mFahrenheit()
        Public Shared Kelvin As Unit = New mKelvin()
        Public Shared Rankine As Unit = New mRankine()
        ''' <summary>
        ''' Same instance as Celsius, so reference comparisons treat the two as one unit.
        ''' </summary>
        Public Shared BaseUnit As Unit = Celsius

#End Region

#Region "Constantes privées"
        ''' <summary>
        ''' Cette constante correspond à la facteur de conversion d'une unité de température Celsius à Fahrenheit.
        ''' </summary>
        Private Const CELSIUS_TO_Fahrenheit As Decimal = 1.8D

        ''' <summary>
        ''' Cette constante correspond à la facteur de conversion d'une unité de température Celsius à Kelvin.
        ''' </summary>
        Private Const CELSIUS_TO_KELVIN As Decimal = 1D

        ''' <summary>
        ''' Cette constante correspond au décalage d'une différence de température Celsius à Kelvin.
        ''' </summary>
        Private Const KELVIN_ADJUSTMENT As Decimal = 0D

#End Region

#Region "Constructeurs"
        ''' <summary>
        ''' Constructeur.
        ''' </summary>
        ''' <param name="Symbol">Symbole de l'unité</param>
        ''' <param name="Denotation">Dénomination de l'unité</param>
        ''' <remarks></remarks>
        Private Sub New(ByVal Symbol As String, ByVal Denotation As String)
            ' Private, so only the nested unit classes can create units.
            MyBase.New(Symbol, Denotation)

        End Sub
#End Region

#Region "Indexer"

        ''' <summary>
        ''' Retourne toutes les unités disponibles au sein de cette dimension
        ''' </summary>
        ''' <value></value>
        ''' <returns>Liste contenant toutes les unités</returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property AllUnits() As IEnumerable(Of AUnit)
            Get
                Return New List(Of AUnit) From {Celsius, Fahrenheit, Kelvin, Rankine}
            End Get
        End Property

        ''' <summary>
        ''' Retourne les ensembles de regroupements d'unités d'après l'index fourni
        ''' </summary>
        ''' <param name="Index">index de groupement</param>
        ''' <returns>Liste d'unités</returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get

                ' A zero or negative index returns all units. Indices above 2 fall through the
                ' Select and return an empty list.
                If Index <= 0 Then
                    Return AllUnits
                End If

                Dim myList As New List(Of AUnit)

                Select Case Index
                    Case 1
                        myList.Add(Celsius)
                        myList.Add(Fahrenheit)
                    ' Group 2 holds the same four units, in the same order, as AllUnits.
                    Case 2
                        myList.Add(Celsius)
                        myList.Add(Fahrenheit)
                        myList.Add(Kelvin)
                        myList.Add(Rankine)
                End Select

                Return myList

            End Get
        End Property

#End Region

#Region "Classes énumération"
        Protected Class mCelsius
            Inherits Unit

            Public Sub New()
                MyBase.New("°C", "Celsius")

            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function

        End Class

        Protected Class mFahrenheit
            Inherits Unit

            Public Sub New()
                MyBase.New("°F", "Fahrenheit")

            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' A 10 °C difference × 1.8 = 18 °F, with no 32 offset because this is a
                ' difference.
                Return Value * CELSIUS_TO_Fahrenheit
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / CELSIUS_TO_Fahrenheit
            End Function

        End Class

        Protected Class mKelvin
            Inherits Unit

            Public Sub New()
                MyBase.New("K", "Kelvin")

            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' With a factor of 1 and an offset of 0, a kelvin difference equals a Celsius
                ' difference: 10 °C gives 10 K.
                Return (Value * CELSIUS_TO_KELVIN) + KELVIN_ADJUSTMENT
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return (Value - KELVIN_ADJUSTMENT) / CELSIUS_TO_KELVIN
            End Function

        End Class

        Protected Class mRankine
            Inherits Unit

            Public Sub New()
                MyBase.New("°R", "Rankine")

            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' Rankine degrees are the size of Fahrenheit degrees, so the same 1.8 factor
                ' applies: 10 °C gives 18 °R.
                Return Value * CELSIUS_TO_Fahrenheit
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / CELSIUS_TO_Fahrenheit
            End Function

        End Class

#End Region

    End Class

#End Region
End Class
