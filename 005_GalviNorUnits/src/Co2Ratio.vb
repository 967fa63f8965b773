''' <summary>
''' Holds a CO2 emission ratio as a base value in kg CO2/kg, together with the fuel's HHV.
''' Mass-based units ignore the HHV. Energy-based units multiply or divide by it, so the same
''' base value reads differently when the HHV changes.
''' </summary>
Public Class Co2Ratio
    Implements ICloneable

#Region "Constantes"
    ''' <summary>
    ''' Cette constante correspond à la dénomination du Co2Ratio
    ''' </summary>
    ''' <remarks></remarks>
    Public Const Denotation As String = "CO2 Ratio"
#End Region

#Region "Variables privées"
    ''' <summary>
    ''' Cette variable privée correspond à l'objet qui sera gardé en mémoire lorsque l'on fera la conversion. L'unité de base du HHV doit en tout temps être GJ/kg.
    ''' </summary>
    ''' <remarks></remarks>
    Protected mobjHHV As LatentHeat = New LatentHeat(0D, LatentHeat.Unit.KiloJouleKilo)

    ''' <summary>
    ''' Cette variable privée correspond au nombre contenu par l'instance de mobjValeur.
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecBaseValue As Decimal = 0

    ''' <summary>
    ''' L'unité courante utilisée aux fins d'entrée/sortie.
    ''' </summary>
    ''' <remarks></remarks>
    Protected mobjCurrentUnit As Co2RatioUnit = Co2RatioUnit.KilogramPerKilogram
#End Region

#Region "Accesseurs"
    ''' <summary>
    ''' Cette propriété, read/only, retourne l'unité de base du Co2Ratio (kg CO2/kg).
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property GetBaseUnit() As Co2RatioUnit
        Get
            Return Co2RatioUnit.KilogramPerKilogram
        End Get
    End Property

    ''' <summary>
    ''' Cette propriété, configureable, indique quel est l'unité courante utilisée pour les 
    ''' entrées/sorties de cette instance.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CurrentUnitSymbol() As String
        Get
            ' A Nothing unit gives an empty symbol instead of throwing.
            If mobjCurrentUnit Is Nothing Then Return ""
            Return mobjCurrentUnit.Symbol
        End Get
        Set(ByVal Value As String)

            ' Empty or Nothing symbols are ignored, and the current unit stays as it was.
            If Not String.IsNullOrEmpty(Value) Then

                ' An unknown symbol matches nothing, so the current unit is left unchanged and
                ' no error is raised.
                For Each dim_unit In Co2RatioUnit.AllUnits

                    ' This match ignores case, unlike SymbolToUnit, which is case-sensitive.
                    If dim_unit.Symbol.ToLower.Equals(Value.ToLower) Then

                        mobjCurrentUnit = dim_unit
                        Exit For

                    End If

                Next

            End If

        End Set

    End Property

    ''' <summary>
    ''' Cette propriété correspond au nombre de la base de l'instance.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Value() As Decimal
        Get
            ' This is the raw base value in kg CO2/kg, or an AUnit sentinel, with no
            ' conversion applied.
            Return mdecBaseValue
        End Get
        Set(Value As Decimal)
            mdecBaseValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Cette propriété correspond à l'objet LatentHeat utilisé pour la conversion de cette instance.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property HHV() As LatentHeat
        Get
            Return mobjHHV
        End Get
        Set(Value As LatentHeat)
            ' Must not be set to Nothing, because the Value(Unit) indexer and ToString both
            ' read the HHV without a null check.
            mobjHHV = Value
        End Set
    End Property
#End Region

#Region "Index"
    ''' <summary>
    ''' Cet indexeur permet de retourner la valeur de l'instance courante dans l'unité spécifiée.
    ''' Le HHV passé à la fonction de calcul doit en tout temps être GJ/kg.
    ''' </summary>
    ''' <value>Unité désirée</value>
    ''' <returns>Le nombre converti dans l'unité spécifiée</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Value(ByVal Unit As Co2RatioUnit) As Decimal
        Get
            ' Sentinels pass through unchanged, so a missing or not-applicable value is never
            ' scaled into an ordinary-looking number.
            If mdecBaseValue = AUnit.NO_VALUE Then
                Return AUnit.NO_VALUE
            ElseIf mdecBaseValue = AUnit.NOT_APPLICABLE Then
                Return AUnit.NOT_APPLICABLE
            ElseIf Unit Is Nothing Then
                ' A Nothing unit yields 0, not a sentinel.
                Return 0
            ElseIf Not UnitUtil.IsValidDenominator(mobjHHV.Value(LatentHeat.Unit.KiloJouleKilo)) Then
                If Not Unit.IsMass Then
                    Return AUnit.NO_VALUE
                Else
                    Return Unit.FromBaseUnit(mdecBaseValue, LatentHeat.OneGigaJoulePerKilo)
                End If
            Else
                ' With a base of 2.75 kg CO2/kg and an HHV of 50,000 kJ/kg, this reads 55 kg
                ' CO2/GJ, 0.198 kg CO2/kWh or 198 g CO2/kWh.
                Return Unit.FromBaseUnit(mdecBaseValue, mobjHHV)
            End If
        End Get
    End Property
#End Region

#Region "Constructeurs"
    ''' <summary>
    ''' Constructeur par défaut (dont la valeur est 0).
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        mdecBaseValue = 0
        mobjCurrentUnit = Co2RatioUnit.KilogramPerKilogram
        ' Replaces the zero kJ/kg field initializer with LatentHeat.OneGigaJoulePerKilo.
        mobjHHV = LatentHeat.OneGigaJoulePerKilo

    End Sub

    ''' <summary>
    ''' Constructeur par défaut, avec une valeur spécifiée.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal Value As Decimal)
        ' Me.New() sets the kg CO2/kg unit and the default HHV first, and Value is taken as
        ' already in kg CO2/kg.
        Me.New()

        mdecBaseValue = Value

    End Sub

    ''' <summary>
    ''' Constructeur de copie.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal Copie As Co2Ratio)
        ' Me.New must be the first statement, so the null check can only follow it. The
        ' defaults it sets also cover a source whose HHV is Nothing.
        Me.New()

        If Copie Is Nothing Then Throw New ArgumentNullException("Copie", "Constructeur de copie de CO2Ratio ne devrait jamais recevoir de parametre nul.")

        mdecBaseValue = Copie.mdecBaseValue
        ' Units are single shared instances, so the reference is reused.
        mobjCurrentUnit = Copie.mobjCurrentUnit

        If Copie.HHV IsNot Nothing Then
            ' A new LatentHeat is built from the source's HHV rather than keeping the source's
            ' reference.
            mobjHHV = New LatentHeat(Copie.HHV)
        End If

    End Sub

    ''' <summary>
    ''' Constructeur d'initialisation.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal Value As Decimal, ByVal HHV As LatentHeat, ByVal Unit As Co2RatioUnit)

        ' This constructor does not chain to New(), so fields start from their initializers.
        If Unit Is Nothing Then Throw New ArgumentNullException("Unit", "New Co2Ratio invalid Unit parameter")

        ' Nothing is rejected only for energy units. For mass units, mobjHHV then keeps the
        ' zero kJ/kg initializer. And evaluates both sides, which is fine here because Unit is
        ' already known to be non-null.
        If HHV Is Nothing And Not Unit.IsMass Then Throw New ArgumentNullException("HHV", "New Co2Ratio invalid HHV parameter")

        If HHV IsNot Nothing Then
            mobjHHV = New LatentHeat(HHV)
        End If

        ' Sentinels are stored as they are, because converting them would turn NO_VALUE or
        ' NOT_APPLICABLE into ordinary numbers.
        If Value = AUnit.NO_VALUE Then
            mdecBaseValue = Value
        ElseIf Value = AUnit.NOT_APPLICABLE Then
            mdecBaseValue = Value
        Else
            ' 55 kg CO2/GJ at 50,000 kJ/kg is stored as 55 × 50,000 / 1,000,000 = 2.75 kg
            ' CO2/kg.
            mdecBaseValue = Unit.ToBaseUnit(Value, mobjHHV)
        End If

        mobjCurrentUnit = Unit

    End Sub
#End Region

#Region "Méthodes"
    ''' <summary>
    '''   Crée un nouvel objet qui est une copie de l'instance actuelle.
    ''' </summary>
    ''' <returns>
    '''   Un nouvel objet qui est une copie de cette instance.
    ''' </returns>
    Public Function Clone() As Object Implements ICloneable.Clone
        ' Goes through the copy constructor, so the clone gets a LatentHeat of its own.
        Return New Co2Ratio(Me)
    End Function
    ''' <summary>
    ''' Cette fonction détermine si un objet est égal à cette instance. 
    ''' </summary>
    ''' <param name="obj">L'objet à comparer à cette instance</param>
    ''' <returns>true si obj est un Co2Ratio et équivalent en tous points à cette instance; false otherwise</returns>
    ''' <remarks></remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        If TypeOf obj Is Co2Ratio Then

            Dim dim_co2ratio As Co2Ratio = CType(obj, Co2Ratio)

            If mobjHHV.Value = 0 Then
                Return mdecBaseValue.Equals(dim_co2ratio.mdecBaseValue) And mobjHHV.Equals(dim_co2ratio.mobjHHV)
            Else
                Return mdecBaseValue.Equals(dim_co2ratio.mdecBaseValue) And mobjHHV.Equals(dim_co2ratio.HHV)
            End If
        Else
            ' Any object that is not a Co2Ratio, including Nothing, falls to Object.Equals and
            ' compares unequal.
            Return MyBase.Equals(obj)
        End If

    End Function

    ''' <summary>
    ''' Retourne une chaîne de caractères représentant cette instance.
    ''' </summary>
    ''' <returns>Chaîne de caractères</returns>
    ''' <remarks></remarks>
    Public Overrides Function ToString() As String
        If mobjCurrentUnit Is Nothing Then Return mdecBaseValue.ToString
        ' Shows 2 decimals plus the unit's DecimalPrecisionBonus, for example 4 for kg CO2/kWh
        ' and 2 for g CO2/kWh. The HHV is always printed in kJ/kg.
        Return UnitUtil.FormatNumber(Value(mobjCurrentUnit), 2 + mobjCurrentUnit.DecimalPrecisionBonus) & mobjCurrentUnit.Symbol & " @ HHV " & UnitUtil.FormatNumber(HHV.Value(LatentHeat.Unit.KiloJouleKilo)) & " " & LatentHeat.Unit.KiloJouleKilo.Symbol
    End Function

    ''' <summary>
    ''' Retourne l'objet Co2RatioUnit correspondant au symbole fourni. Retourne Nothing si aucune unité ne correspond.
    ''' </summary>
    ''' <param name="Symbol">Symbole de l'unité recherchée</param>
    ''' <returns>Objet Co2RatioUnit ou Nothing</returns>
    ''' <remarks>Fonction seulement utilisée pour l'extraction du XML vers l'objet. Car seul le symbole est conservé </remarks>
    Public Shared Function SymbolToUnit(ByVal Symbol As String) As Co2RatioUnit

        ' Exact, case-sensitive symbol match; a Nothing or unknown symbol falls through to
        ' Nothing.
        For Each Unit In Co2RatioUnit.AllUnits
            If Unit.Symbol.Equals(Symbol) Then Return Unit
        Next

        Return Nothing

    End Function

    ''' <summary>
    '''   Alimente la ComboBox fournie avec les unités du groupe demandé, sélectionnant la
    '''   DefaultUnit si elle est disponible dans le groupe (sinon la première unité si aucune DefaultUnit n'est fournie).
    ''' </summary>
    ''' <param name="Combo">
    '''   La ComboBox à alimenter.
    ''' </param>
    ''' <param name="GroupingIndex">
    '''   L'index du groupe d'unités voulu.
    ''' </param>
    ''' <param name="DefaultUnit">
    '''   Si non-null, l'unité qui sera par défaut sélectionnée (si elle se trouve dans le groupe d'unités
    '''   voulu).
    ''' </param>
    Public Shared Sub FeedUnitsToComboBox(ByVal Combo As System.Windows.Forms.ComboBox, Optional ByVal GroupingIndex As Integer = 0, Optional ByVal DefaultUnit As Co2RatioUnit = Nothing)

        ' Valider les paramètres
        If Combo Is Nothing Then
            Throw New ArgumentNullException("Combo", "Combo param cannot be null")
        End If

        ' Vider le contenu actuel
        Combo.Items.Clear()

        ' Récupérer le groupement demandé
        Dim unitList As System.Collections.Generic.List(Of Co2RatioUnit) = Co2RatioUnit.Grouping(GroupingIndex)

        ' Ajouter chaque unité du groupe
        For Each unit In unitList
            ' Items are symbol strings rather than Co2RatioUnit objects, so the selection must
            ' be mapped back through SymbolToUnit or CurrentUnitSymbol.
            Combo.Items.Add(unit.Symbol)
        Next

        ' Sélectionner la valeur par défaut (si spécifiée)
        If DefaultUnit Is Nothing Then

            ' With no DefaultUnit, the first unit of the group is selected. A GroupingIndex
            ' above 5 gives an empty list, and this index then throws
            ' ArgumentOutOfRangeException.
            Combo.SelectedItem = unitList(0).Symbol

        Else

            ' Si non, vérifier si le param DefaultUnit est inclu dans le groupe
            If unitList.Contains(DefaultUnit) Then

                ' Contains compares references, which works because each unit exists only as
                ' one shared instance. A DefaultUnit outside the group leaves nothing selected
                ' after the Clear.
                Combo.SelectedItem = DefaultUnit.Symbol

            End If

        End If

    End Sub

    ''' <summary>
    '''   Vérifie que cette instance contient un nombre valide (pas de valeur spéciale comme ra ni na).
    ''' </summary>
    ''' <param name="Value">
    '''   Instance à vérifier.
    ''' </param>
    ''' <returns>
    '''   True (le nombre est valide), False.
    ''' </returns>
    Public Shared Function IsValidNumber(ByVal Value As Co2Ratio) As Boolean
        ' Nothing counts as invalid, as do both sentinels.
        If Value Is Nothing Then
            Return False
        ElseIf Value.Value = AUnit.NO_VALUE Then
            Return False
        ElseIf Value.Value = AUnit.NOT_APPLICABLE Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    '''   Vérifie que chacune des instances dans le tableau retourne <see cref="IsValidNumber" /> = True.
    ''' </summary>
    ''' <param name="Values">
    '''   Instances à vérifier.
    ''' </param>
    ''' <returns>
    '''   True (toutes les valeurs sont valides), False.
    ''' </returns>
    Public Shared Function AreValidNumbers(ByVal ParamArray Values() As Co2Ratio) As Boolean

        ' A Nothing array is invalid, but an empty ParamArray passes the loop and returns
        ' True.
        If Values Is Nothing Then
            Return False
        End If

        For Each Value As Co2Ratio In Values

            If Value Is Nothing Then
                Return False
            End If

            If Not IsValidNumber(Value) Then
                Return False
            End If

        Next

        Return True

    End Function
#End Region

#Region "Classes imbriquées"
    ''' <summary>
    ''' Cette classe correspond aux informations spécifique à chacune des unités dans laquelle le Co2Ratio est exprimé.
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class Co2RatioUnit

#Region "Variables privées"
        ''' <summary>
        ''' Le symbole de l'unité.
        ''' </summary>
        ''' <remarks></remarks>
        Protected mstrSymbol As String

        ''' <summary>
        ''' La dénomination de l'unité.
        ''' </summary>
        ''' <remarks></remarks>
        Protected mstrDenotation As String

        ''' <summary>
        ''' Correspond au nombre de décimales né-essaire à l'arrondissement d'un Co2Ratio exprimé dans cette unité.
        ''' </summary>
        ''' <remarks></remarks>
        Protected mintDecimalPrecisionBonus As Integer = 0

        ''' <summary>
        ''' Unité de masse?
        ''' </summary>
        ''' <remarks></remarks>
        Protected mboolIsMass As Boolean = False

#End Region

#Region "Fonctions abstraites"
        ''' <summary>
        ''' Cette fonction permet de transformer un nombre exprimé dans cette unité vers l'unité de base, selon 
        ''' l'instance LatentHeat passée en argument.
        ''' </summary>
        ''' <param name="Value">Nombre à transformer</param>
        ''' <param name="HHV">Instance de LatentHeat utilisé pour convertir le CO2Ratio</param>
        ''' <returns>Nombre transformé</returns>
        ''' <remarks></remarks>
        Public MustOverride Function ToBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal

        ''' <summary>
        ''' Cette fonction permet de transformer un nombre exprimé dans l'unité de base de cette classe vers cette unité, selon 
        ''' l'instance LatentHeat passée en argument.
        ''' </summary>
        ''' <param name="Value">Nombre à transformer</param>
        ''' <param name="HHV">Instance de LatentHeat utilisé pour convertir le CO2Ratio</param>
        ''' <returns>Nombre transformé</returns>
        ''' <remarks></remarks>
        Public MustOverride Function FromBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal
#End Region

#Region "Énumération"
        ''' <summary>
        ''' Each unit exists only as this one shared instance, and reference comparisons such as
        ''' List.Contains rely on that.
        ''' </summary>
        Public Shared KilogramPerKilogram As Co2RatioUnit = New mKilogramPerKilogram()
        Public Shared PoundsPerPounds As Co2RatioUnit = New mPoundsPerPounds()
        Public Shared KiloPerGigaJoule As Co2RatioUnit = New mKiloPerGigaJoule()
        Public Shared KiloPerKiloWattHour As Co2RatioUnit = New mKiloPerKiloWattHour()
        Public Shared GramPerKiloWattHour As Co2RatioUnit = New mGramPerKiloWattHour()
        Public Shared PoundsPerMMBtu As Co2RatioUnit = New mPoundsPerMMBtu()

        Public Shared Function AllUnits() As List(Of Co2RatioUnit)
            ' Returns a new list on each call, so callers can change it without affecting the
            ' unit set. This order is also the search order used by CurrentUnitSymbol.
            Return New List(Of Co2RatioUnit) From {KilogramPerKilogram, PoundsPerPounds, KiloPerGigaJoule, PoundsPerMMBtu, KiloPerKiloWattHour, GramPerKiloWattHour}
        End Function

        Public Shared Function Grouping(ByVal Index As Integer) As List(Of Co2RatioUnit)
            Dim myList As New List(Of Co2RatioUnit)
            ' Indices 0 and 1 and any negative index return every unit. Indices above 5 return
            ' an empty list.
            If Index <= 1 Then Return AllUnits()
            Select Case Index
                ' Group 2 holds the two mass units, 3 the kilogram-based units, 4 the
                ' pound-based units, and 5 the units that need an HHV.
                Case 2
                    myList.Add(KilogramPerKilogram)
                    myList.Add(PoundsPerPounds)
                Case 3
                    myList.Add(KilogramPerKilogram)
                    myList.Add(KiloPerGigaJoule)
                    myList.Add(KiloPerKiloWattHour)
                    myList.Add(GramPerKiloWattHour)
                Case 4
                    myList.Add(PoundsPerPounds)
                    myList.Add(PoundsPerMMBtu)
                Case 5
                    myList.Add(KiloPerGigaJoule)
                    myList.Add(PoundsPerMMBtu)
                    myList.Add(KiloPerKiloWattHour)
                    myList.Add(GramPerKiloWattHour)
            End Select
            Return myList
        End Function
#End Region

#Region "Constantes privées"
        ''' <summary>
        ''' Cette constante correspond au nombre de kJ dans un GJ.
        ''' </summary>
        Private Const KILOJOULE_TO_GIGAJOULE As Decimal = 1000000D

        ''' <summary>
        ''' Cette constante correspond à la facteur de conversion d'une unité d'énergie de kWh vers GJ.
        ''' </summary>
        Private Const KILOWATT_TO_GIGAJOULE As Decimal = 0.0036D

        ''' <summary>
        ''' Cette constante correspond au nombre de g dans un kg.
        ''' </summary>
        Private Const GRAM_TO_KILOGRAM As Decimal = 1000D

#End Region

#Region "Constructeurs"
        ''' <summary>
        ''' Constructeur.
        ''' </summary>
        ''' <param name="Symbol">Symbole de l'unité</param>
        ''' <param name="Denotation">Dénomination de l'unité</param>
        ''' <param name="IsMass">Unité de masse?</param>
        ''' <remarks></remarks>
        Private Sub New(ByVal Symbol As String, ByVal Denotation As String, ByVal IsMass As Boolean)
            ' Private, so only the nested unit classes can call it, and the six shared
            ' instances stay the full set.
            Me.mstrSymbol = Symbol
            Me.mstrDenotation = Denotation
            Me.mboolIsMass = IsMass
        End Sub
#End Region

#Region "Accesseurs"
        ''' <summary>
        ''' Retourne le symbole de l'unité.
        ''' </summary>
        ''' <value>String contenant le symbole de l'unité</value>
        ''' <returns>String contenant le symbole de l'unité</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Symbol() As String
            Get
                Return mstrSymbol
            End Get
        End Property

        Public ReadOnly Property DecimalPrecisionBonus() As Integer
            Get
                Return mintDecimalPrecisionBonus
            End Get
        End Property
#End Region

#Region "Méthodes"
        ''' <summary>
        ''' Retourne une chaîne de caractères qui représente l'objet.
        ''' </summary>
        ''' <returns>La chaine de caractères qui représente l'objet.</returns>
        ''' <remarks></remarks>
        Public Overrides Function ToString() As String
            Return Me.mstrSymbol
        End Function

        ''' <summary>
        ''' Indique si l'unité spécifiée est de type masse.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property IsMass() As Boolean
            Get
                Return mboolIsMass
            End Get
        End Property
#End Region

#Region "Classes énumération"
        Protected NotInheritable Class mKilogramPerKilogram
            Inherits Co2RatioUnit

            Public Sub New()
                MyBase.New("kg CO2/kg", "KilogramPerKilogram", True)
            End Sub

            ''' <summary>
            ''' A kg-per-kg ratio has no energy term, so the HHV is ignored.
            ''' </summary>
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal
                Return Value
            End Function

        End Class

        Protected NotInheritable Class mPoundsPerPounds
            Inherits Co2RatioUnit

            Public Sub New()
                MyBase.New("lb CO2/lb", "mPoundsPerPounds", True)
            End Sub

            ''' <summary>
            ''' A lb-per-lb ratio has the same value as the kg-per-kg ratio, so no factor and no
            ''' HHV are applied.
            ''' </summary>
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal
                Return Value
            End Function

        End Class

        Protected NotInheritable Class mKiloPerGigaJoule
            Inherits Co2RatioUnit

            Public Sub New()
                MyBase.New("kg CO2/GJ", "mKiloPerGigaJoule", False)
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal
                If HHV Is Nothing Then Throw New ArgumentNullException("HHV", mstrSymbol & " CO2Ratio unit doit avoir une valeur non nulle pour le HHV")

                ' A zero HHV returns 0 instead of raising DivideByZeroException.
                If HHV.Value(LatentHeat.Unit.KiloJouleKilo) <> 0 Then
                    ' 2.75 kg CO2/kg × 1,000,000 / 50,000 kJ/kg = 55 kg CO2/GJ.
                    Return Value * KILOJOULE_TO_GIGAJOULE / HHV.Value(LatentHeat.Unit.KiloJouleKilo)
                Else
                    Return 0
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal
                If HHV Is Nothing Then Throw New ArgumentNullException("HHV", mstrSymbol & " CO2Ratio unit doit avoir une valeur non nulle pour le HHV")

                ' The HHV is only a multiplier here, so a zero HHV stores 0 without a guard.
                Return Value * HHV.Value(LatentHeat.Unit.KiloJouleKilo) / KILOJOULE_TO_GIGAJOULE

            End Function

        End Class

        Protected NotInheritable Class mPoundsPerMMBtu
            Inherits Co2RatioUnit

            Public Sub New()
                MyBase.New("lb CO2/MMBtu", "mPoundsPerMMBtu", False)
            End Sub

            ''' <summary>
            ''' Goes through kg CO2/GJ and then multiplies by 2.2046 and 1.05506, so 55 kg
            ''' CO2/GJ reads as about 127.93 lb CO2/MMBtu.
            ''' </summary>
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal
                If HHV Is Nothing Then Throw New ArgumentNullException("HHV", mstrSymbol & " CO2Ratio unit doit avoir une valeur non nulle pour le HHV")

                ' Convert from kg to lb
                Return KiloPerGigaJoule.FromBaseUnit(Value, HHV) * 2.2046D * 1.05506D
            End Function

            ''' <summary>
            ''' Divides by the same two factors, so a round trip gives back the input up to
            ''' Decimal rounding.
            ''' </summary>
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal
                If HHV Is Nothing Then Throw New ArgumentNullException("HHV", mstrSymbol & " CO2Ratio unit doit avoir une valeur non nulle pour le HHV")

                ' Convert from lb to kg
                Return KiloPerGigaJoule.ToBaseUnit(Value, HHV) / 2.2046D / 1.05506D
            End Function

        End Class

        Protected NotInheritable Class mKiloPerKiloWattHour
            Inherits Co2RatioUnit

            Public Sub New()
                MyBase.New("kg CO2/kWh", "KiloPerKiloWattHour", False)
                ' Two extra decimals, so a value such as 0.198 prints as 0.1980 instead of
                ' rounding to 0.20.
                Me.mintDecimalPrecisionBonus = 2
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal
                ' Scales by 0.0036 before the GJ conversion: 2.75 × 0.0036 × 1,000,000 /
                ' 50,000 = 0.198 kg CO2/kWh.
                Return KiloPerGigaJoule.FromBaseUnit(Value * KILOWATT_TO_GIGAJOULE, HHV)

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal
                ' Reverses the scaling: 0.198 / 0.0036 = 55 kg CO2/GJ, which at 50,000 kJ/kg
                ' is 2.75 kg CO2/kg.
                Return KiloPerGigaJoule.ToBaseUnit(Value / KILOWATT_TO_GIGAJOULE, HHV)
            End Function

        End Class

        Protected NotInheritable Class mGramPerKiloWattHour
            Inherits Co2RatioUnit

            Public Sub New()
                MyBase.New("g CO2/kWh", "GramPerKiloWattHour", False)
                ' With no bonus, 198 g CO2/kWh prints with 2 decimals.
                mintDecimalPrecisionBonus = 0
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal
                ' Scales by 1000 g per kg, so 0.198 kg CO2/kWh becomes 198 g CO2/kWh.
                Return KiloPerKiloWattHour.FromBaseUnit(Value, HHV) * GRAM_TO_KILOGRAM

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat) As Decimal
                Return KiloPerKiloWattHour.ToBaseUnit(Value, HHV) / GRAM_TO_KILOGRAM
            End Function

        End Class

#End Region
    End Class

#End Region

End Class
