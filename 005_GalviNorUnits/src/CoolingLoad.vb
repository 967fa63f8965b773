''' <summary>
''' A cooling load stored through AMeasure, with the kilowatt as base unit.
''' </summary>
Public Class CoolingLoad
    Inherits AMeasure

#Region "Constantes"
    ''' <summary>
    ''' Cette constante correspond à la dénomination de puissance
    ''' </summary>
    ''' <remarks></remarks>
    Public Const Denotation As String = "Cooling load"
#End Region

#Region "Variables"
    ''' <summary>
    ''' Retourne l'unité de base de la charge de refroidissement
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property GetBaseUnit() As GalviNor.Units.AMeasure.Unit
        Get
            Return Unit.BaseUnit
        End Get
    End Property
#End Region

#Region "Constructeurs et Identity"
    Sub New(ByVal Value As Decimal)
        ' A bare value is taken as kilowatts.
        Me.New(Value, Unit.BaseUnit)
    End Sub

    Sub New(ByVal Value As Decimal, ByVal Unit As Unit)
        MyBase.New(Value, Unit)
    End Sub

    Sub New(ByVal Copie As CoolingLoad)
        ' Copie must not be Nothing. Its value is paired with its own current unit.
        Me.New(Copie.Value, CType(Copie.mobjCurrentUnit, Unit))
    End Sub

    Sub New()
        Me.New(Decimal.Zero)
    End Sub

    Sub New(ByVal Base As CoolingLoad, ByVal Proposed As CoolingLoad)
        MyBase.New(Base, Proposed)
    End Sub

#End Region

#Region "Fonctions partagées"
    Public Overrides Function Clone() As Object
        Return New CoolingLoad(Me)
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

        Return New CoolingLoad(value, From).Value([To])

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
        Dim myCoolingLoad As New CoolingLoad(If(Double.IsNaN(value), AUnit.NO_VALUE, CDec(value)), From)

        ' A missing value leaves as NaN rather than as the NO_VALUE number. The Nothing-unit
        ' path above still returns NOT_APPLICABLE as a Double.
        If myCoolingLoad.Value = AUnit.NO_VALUE Then Return Double.NaN

        Return myCoolingLoad.Value([To])

    End Function
#End Region

#Region "Classes imbriquées"
    Public MustInherit Class Unit
        Inherits AMeasure.Unit

#Region "Constantes"
        ''' <summary>
        ''' Grouping que l'on choisi par défaut dans les listes d'unités
        ''' </summary>
        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 4
#End Region

#Region "Énumération"
        Public Shared TonRefrigeration As Unit = New mTonRefrigeration()
        Public Shared HorsePower As Unit = New mHorsePower()
        Public Shared KiloWatt As Unit = New mKiloWatt()
        Public Shared MMBTUPerHours As Unit = New mMMBtuPerhours()
        ''' <summary>
        ''' Same instance as KiloWatt, so reference comparisons treat the two as one unit.
        ''' </summary>
        Public Shared BaseUnit As Unit = KiloWatt
#End Region

#Region "Constantes privées"

        ''' <summary>
        ''' Cette constante correspond à la facteur de conversion d'une unité de puissance kW à hp.
        ''' </summary>
        Private Const KILOWATT_TO_HORSEPOWER As Decimal = 1.34102209D

        ''' <summary>
        ''' Cette constante correspond à la facteur de conversion d'une unité de puissance kW à TR.
        ''' </summary>
        Private Const KILOWATT_TO_TONREFRIGERATION As Decimal = 0.2843D

        ''' <summary>
        ''' Cette constante correspond à la facteur de conversion d'une unité de puissance kW à MMBtu/h.
        ''' </summary>
        Private Const WATT_TO_MMBTUHOUR As Decimal = 0.00341214163D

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
                Return New List(Of AUnit) From {KiloWatt, TonRefrigeration, HorsePower, MMBTUPerHours}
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

                Dim myList As New List(Of AUnit)

                Select Case Index

                    Case 1
                        myList.Add(KiloWatt)
                        myList.Add(HorsePower)

                    Case 2
                        myList.Add(KiloWatt)
                        myList.Add(TonRefrigeration)

                    ' Same units as group 2 in reverse order, so TR comes first.
                    Case 3
                        myList.Add(TonRefrigeration)
                        myList.Add(KiloWatt)

                    ' Group 4 is DEFAULT_UNITS_LIST_INDEX.
                    Case 4
                        myList.Add(TonRefrigeration)
                        myList.Add(KiloWatt)
                        myList.Add(MMBTUPerHours)

                    Case Else
                        ' Every other index, including 0 and negative ones, gives all four
                        ' units.
                        myList = AllUnits

                End Select

                Return myList

            End Get
        End Property

#End Region

#Region "Classes énumération"
        Protected Class mTonRefrigeration
            Inherits Unit

            Public Sub New()
                MyBase.New("TR", "Ton of refrigeration")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' 10 kW × 0.2843 = 2.843 TR, and 1 TR reads back as about 3.517 kW.
                Return Value * KILOWATT_TO_TONREFRIGERATION
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / KILOWATT_TO_TONREFRIGERATION
            End Function

        End Class

        Protected Class mHorsePower
            Inherits Unit

            Public Sub New()
                MyBase.New("hp", "Horse power")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' 10 kW × 1.34102209 ≈ 13.41 hp.
                Return Value * KILOWATT_TO_HORSEPOWER
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / KILOWATT_TO_HORSEPOWER
            End Function

        End Class

        Protected Class mKiloWatt
            Inherits Unit

            Public Sub New()
                MyBase.New("kW", "kilowatt")

            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function

        End Class

        Protected Class mMMBtuPerhours
            Inherits Unit

            Public Sub New()
                MyBase.New("MMBtu/h", "MMBtuPerhours")

            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' The factor is applied to the kilowatt base value: 10 kW × 0.00341214163 =
                ' 0.0341214163 MMBtu/h.
                Return Value * WATT_TO_MMBTUHOUR
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / WATT_TO_MMBTUHOUR
            End Function

        End Class

#End Region

    End Class

#End Region

End Class
