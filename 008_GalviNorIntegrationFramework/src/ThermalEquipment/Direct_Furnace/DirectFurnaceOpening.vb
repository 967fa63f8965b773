' Holds the input values for one furnace opening and checks them against fixed ranges. The values
' are opening surface, inside and ambient temperatures, convection coefficient, an emissivity
' choice, form factor and percentage of time open. The property setters store values without any
' check, so out-of-range data can sit in the object until ValidateEquipment runs. That method
' tests every value, pushes at most one error per value onto the caller's stack, and records the
' overall outcome in the flag exposed as Isvalid. Clone duplicates through the copy constructor,
' and GetHashCode mixes most of the same values that validation inspects.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Util

Namespace ThermalEquipment.Direct_Furnace
    <CLSCompliant(True)>
    Public Class DirectFurnaceOpening
        Implements IDirectFurnaceOpening

#Region "Constants"

        ''' <summary>
        ''' Resource string identifiers for ResourcesUtil.GetString. The INVALID entries are used
        ''' when a number fails the validity test itself. The BETWEEN and HIGHER_THAN entries are
        ''' used when the number is valid but out of range, and they take the index and the bounds
        ''' as format arguments.
        ''' </summary>
        Const STR_OPENING_SURFACE_INVALID As Integer = 10900
        Const STR_OPENING_SURFACE_HIGHER_THAN As Integer = 10901
        Const STR_TEMPERATURE_INSIDE_INVALID As Integer = 10902
        Const STR_TEMPERATURE_INSIDE_BETWEEN As Integer = 10903
        Const STR_AMBIENT_TEMPERATURE_INVALID As Integer = 10904
        Const STR_AMBIENT_TEMPERATURE_BETWEEN As Integer = 10905
        Const STR_PERCENTAGE_TIME_OPEN_INVALID As Integer = 10906
        Const STR_PERCENTAGE_TIME_OPEN_BETWEEN As Integer = 10907
        Const STR_FORM_FACTOR_INVALID As Integer = 10908
        Const STR_FORM_FACTOR_BETWEEN As Integer = 10909
        Const STR_EMISSIVITY_INVALID As Integer = 10910
        Const STR_EMISSIVITY_BETWEEN As Integer = 10911

#End Region 'Constants

#Region "Attributes"

        ''' <summary>
        ''' Every default below passes ValidateEquipment: 0.1 m² is above zero, 1200 °C lies in
        ''' 25–2000 °C, 40 °C lies in -20–50 °C, 0.95 lies in 0–1 and 100 lies in 0–100. This is why
        ''' mboolIsValid can start as True.
        ''' </summary>
        Private mobjOpeningSurface As New Surface(0.1D, Surface.Unit.SquareMetre)
        Private mobjTemperatureInside As Temperature = New Temperature(1200, Temperature.Unit.Celsius)
        Private mobjAmbientTemperature As Temperature = New Temperature(40, Temperature.Unit.Celsius)
        Private mdecConvectionCoefficient As Decimal = 7.44D
        <Obsolete()>
        Private mdecEmissivity As Decimal = 0.94D
        ''' <summary>
        ''' Emissivity is carried by this enumeration choice; the copy constructor and GetHashCode
        ''' both include it.
        ''' </summary>
        Private menumEmissivity As enumEmissivity = enumEmissivity.Material1
        Private mdecFormFactor As Decimal = 0.95D
        Private mdecPercentageTimeOpen As Decimal = 100
        ''' <summary>
        ''' Stays -1 unless set through the Index constructor, the property or a copy. In the code
        ''' shown it is only used to number the opening inside validation messages.
        ''' </summary>
        Private mintIndex As Integer = -1
        ''' <summary>
        ''' Only ValidateEquipment and the copy constructor write this flag. It therefore reflects
        ''' the last validation (or the copied source), not necessarily the current property values.
        ''' </summary>
        Private mboolIsValid As Boolean = True

#End Region 'Attributes

#Region "Properties"

        ''' <summary>
        ''' Like the other setters in this region, no range check is made here; bad values surface
        ''' only on the next ValidateEquipment call.
        ''' </summary>
        Public Property AmbientTemperature As Units.Temperature Implements IDirectFurnaceOpening.AmbientTemperature
            Get
                Return mobjAmbientTemperature
            End Get
            Set(value As Units.Temperature)
                mobjAmbientTemperature = value
            End Set
        End Property

        Public Property OpeningSurface As Units.Surface Implements IDirectFurnaceOpening.OpeningSurface
            Get
                Return mobjOpeningSurface
            End Get
            Set(value As Units.Surface)
                mobjOpeningSurface = value
            End Set
        End Property

        Public Property PercentageTimeOpen As Decimal Implements IDirectFurnaceOpening.PercentageTimeOpen
            Get
                Return mdecPercentageTimeOpen
            End Get
            Set(value As Decimal)
                mdecPercentageTimeOpen = value
            End Set
        End Property

        Public Property TemperatureInside As Units.Temperature Implements IDirectFurnaceOpening.TemperatureInside
            Get
                Return mobjTemperatureInside
            End Get
            Set(value As Units.Temperature)
                mobjTemperatureInside = value
            End Set
        End Property

        Public Property EmissivityEnum As enumEmissivity Implements IDirectFurnaceOpening.EmissivityEnum
            Get
                Return menumEmissivity
            End Get
            Set(value As enumEmissivity)
                menumEmissivity = value
            End Set
        End Property

        Public Property ConvectionCoefficient As Decimal Implements IDirectFurnaceOpening.ConvectionCoefficient
            Get
                Return mdecConvectionCoefficient
            End Get
            Set(value As Decimal)
                mdecConvectionCoefficient = value
            End Set
        End Property

        ''' <summary>
        ''' Reads always return 0 and writes are discarded, so callers get nothing back from this
        ''' property. The copy constructor and GetHashCode use EmissivityEnum instead.
        ''' </summary>
        <Obsolete()>
        Public Property Emissivity As Decimal Implements IDirectFurnaceOpening.Emissivity
            Get
                Return 0D
            End Get
            Set(value As Decimal)
            End Set
        End Property

        Public Property FormFactor As Decimal Implements IDirectFurnaceOpening.FormFactor
            Get
                Return mdecFormFactor
            End Get
            Set(value As Decimal)
                mdecFormFactor = value
            End Set
        End Property

        Public Property Index As Integer Implements IDirectFurnaceOpening.Index
            Get
                Return mintIndex
            End Get
            Set(value As Integer)
                mintIndex = value
            End Set
        End Property

        ''' <summary>
        ''' A setter that puts a value out of range leaves this True until ValidateEquipment is
        ''' called again.
        ''' </summary>
        Public ReadOnly Property Isvalid As Boolean Implements IDirectFurnaceOpening.Isvalid
            Get
                Return mboolIsValid
            End Get
        End Property

#End Region 'Properties

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Only the index changes; every other field keeps the defaults declared above.
        ''' </summary>
        Public Sub New(Index As Integer)
            mintIndex = Index
        End Sub

        ''' <summary>
        ''' Creates new Temperature and Surface instances from the source's measures, so the copy
        ''' does not hold the source's measure objects. Index and the validity flag are copied as
        ''' well, so a copy of an invalid opening reports Isvalid False without being revalidated.
        ''' </summary>
        Public Sub New(Copie As IDirectFurnaceOpening)
            Me.New()
            mobjAmbientTemperature = New Units.Temperature(Copie.AmbientTemperature)
            mobjOpeningSurface = New Units.Surface(Copie.OpeningSurface)
            mobjTemperatureInside = New Units.Temperature(Copie.TemperatureInside)
            mdecConvectionCoefficient = Copie.ConvectionCoefficient
            menumEmissivity = Copie.EmissivityEnum
            mdecFormFactor = Copie.FormFactor
            mdecPercentageTimeOpen = Copie.PercentageTimeOpen
            mintIndex = Copie.Index
            mboolIsValid = Copie.Isvalid
        End Sub

#End Region 'Constructors

#Region "Methods"

        Public Function Clone() As Object Implements ICloneable.Clone
            ' The cast selects the copy-constructor overload, so the clone receives every copied
            ' field, including Index and Isvalid.
            Return New DirectFurnaceOpening(CType(Me, IDirectFurnaceOpening))
        End Function

        ''' <summary>
        ''' Combines the values with XOR, starting from 97 and adding small offsets to the decimal
        ''' hashes. Index and the validity flag are left out, so two openings that differ only in
        ''' those hash the same. The result changes whenever a property is set, so an instance
        ''' should not be mutated while it serves as a key in a hashed collection.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim lintResult As Integer = 97
            lintResult = lintResult Xor (menumEmissivity.GetHashCode + 1)
            lintResult = lintResult Xor (mdecFormFactor.GetHashCode + 17)
            If UtilModule.IsValidNumber(mdecPercentageTimeOpen) Then
                ' The percentage is scaled to hundredths before mixing. For example, 100 becomes
                ' 100*100+23 = 10023 and 12.5 becomes 1273, and that value is XORed into the
                ' running result.
                lintResult = CInt(lintResult Xor CLng((mdecPercentageTimeOpen * 100) + 23))
            Else
                ' A percentage that fails the validity test contributes a fixed Integer.MaxValue
                ' instead of its scaled value.
                lintResult = lintResult Xor Integer.MaxValue
            End If
            lintResult = lintResult Xor mobjTemperatureInside.GetHashCode
            lintResult = lintResult Xor mobjAmbientTemperature.GetHashCode
            lintResult = lintResult Xor mobjOpeningSurface.GetHashCode
            lintResult = lintResult Xor mdecConvectionCoefficient.GetHashCode
            Return lintResult
        End Function

        ''' <summary>
        ''' Runs six independent checks in a fixed order: surface, inside temperature, ambient
        ''' temperature, form factor, then percentage. A failure never stops later checks, so one
        ''' call can push up to five items. Items are appended to the stack the caller passes in, or
        ''' to a new stack when none is given, so the last failing check ends up on top. Each check
        ''' tags its items with its own number: 81, 82, 83, 85 or 86.
        ''' </summary>
        Public Function ValidateEquipment(NameSuffix As String, Optional ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IValidateEquipment.ValidateEquipment
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            Dim lMeasureBottom As AMeasure = Nothing
            Dim lMeasureUp As AMeasure = Nothing
            Dim lUnit As AUnit = Nothing
            Dim ldecValueDownDefault As Decimal = 0D
            Dim ldecValueUpDefault As Decimal = 0D
            ' Cleared to True first so the result depends only on this run; any failing check
            ' below sets it back to False.
            mboolIsValid = True

            If UnitUtil.IsValidNumber(mobjOpeningSurface) Then
                lMeasureBottom = New Surface(0, Surface.Unit.SquareMetre)
                ' The surface must be strictly greater than zero. An opening of exactly 0 m² is
                ' rejected along with negative values.
                If mobjOpeningSurface <= lMeasureBottom Then
                    ' The bound in the message is expressed in the unit matching the surface's
                    ' current symbol. If that symbol cannot be resolved, the message falls back to
                    ' square metres.
                    lUnit = UnitUtil.SymbolToUnit(mobjOpeningSurface.CurrentUnitSymbol,
                                                  Surface.Unit.BaseUnit)
                    If lUnit Is Nothing Then lUnit = Surface.Unit.SquareMetre
                    ErrorStack.Push(New ValidationItem(NameSuffix,
                                                        ResourcesUtil.GetString(STR_OPENING_SURFACE_HIGHER_THAN,
                                                                      UtilModule.FormatNumber(mintIndex),
                                                                      UtilModule.FormatNumber(lMeasureBottom.Value(lUnit)),
                                                                      lUnit.Symbol),
                                                        enumSeverity.Errors,
                                                                      81,
                                                                      BaseEquipmentType.None))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix,
                                                ResourcesUtil.GetString(STR_OPENING_SURFACE_INVALID,
                                                                      UtilModule.FormatNumber(mintIndex)),
                                                enumSeverity.Errors,
                                                                      81,
                                                                      BaseEquipmentType.None))
                mboolIsValid = False
            End If

            If UnitUtil.IsValidNumber(mobjTemperatureInside) Then
                lMeasureBottom = New Temperature(25, Temperature.Unit.Celsius)
                lMeasureUp = New Temperature(2000, Temperature.Unit.Celsius)
                ' The bounds are inclusive: 25 °C and 2000 °C both pass. An inside temperature of
                ' 2100 °C exceeds the upper bound and pushes the BETWEEN message with both bounds.
                If mobjTemperatureInside > lMeasureUp Or mobjTemperatureInside < lMeasureBottom Then
                    lUnit = UnitUtil.SymbolToUnit(mobjTemperatureInside.CurrentUnitSymbol,
                                                  Temperature.Unit.BaseUnit)
                    ' Same fallback as for the surface: Celsius is used when the value's unit
                    ' symbol cannot be resolved.
                    If lUnit Is Nothing Then lUnit = Temperature.Unit.Celsius
                    ErrorStack.Push(New ValidationItem(NameSuffix,
                                                        ResourcesUtil.GetString(STR_TEMPERATURE_INSIDE_BETWEEN,
                                                                      UtilModule.FormatNumber(mintIndex),
                                                                      UtilModule.FormatNumber(lMeasureBottom.Value(lUnit)),
                                                                      UtilModule.FormatNumber(lMeasureUp.Value(lUnit)),
                                                                      lUnit.Symbol),
                                                        enumSeverity.Errors,
                                                        82,
                                                        BaseEquipmentType.None))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix,
                                                ResourcesUtil.GetString(STR_TEMPERATURE_INSIDE_INVALID,
                                                                      UtilModule.FormatNumber(mintIndex)),
                                                enumSeverity.Errors,
                                                        82,
                                                        BaseEquipmentType.None))
                mboolIsValid = False
            End If

            If UnitUtil.IsValidNumber(mobjAmbientTemperature) Then
                ' The ambient range is -20 °C to 50 °C, inclusive at both ends. The bounds are
                ' reported in the unit resolved from the ambient value's own symbol, not the
                ' inside temperature's.
                lMeasureBottom = New Temperature(-20, Temperature.Unit.Celsius)
                lMeasureUp = New Temperature(50, Temperature.Unit.Celsius)
                If mobjAmbientTemperature > lMeasureUp Or mobjAmbientTemperature < lMeasureBottom Then
                    lUnit = UnitUtil.SymbolToUnit(mobjAmbientTemperature.CurrentUnitSymbol,
                                                  Temperature.Unit.BaseUnit)
                    If lUnit Is Nothing Then lUnit = Temperature.Unit.Celsius
                    ErrorStack.Push(New ValidationItem(NameSuffix,
                                                        ResourcesUtil.GetString(STR_AMBIENT_TEMPERATURE_BETWEEN,
                                                                      UtilModule.FormatNumber(mintIndex),
                                                                      UtilModule.FormatNumber(lMeasureBottom.Value(lUnit)),
                                                                      UtilModule.FormatNumber(lMeasureUp.Value(lUnit)),
                                                                      lUnit.Symbol),
                                                        enumSeverity.Errors,
                                                        83,
                                                        BaseEquipmentType.None))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix,
                                                ResourcesUtil.GetString(STR_AMBIENT_TEMPERATURE_INVALID,
                                                                      UtilModule.FormatNumber(mintIndex)),
                                                enumSeverity.Errors,
                                                        83,
                                                        BaseEquipmentType.None))
                mboolIsValid = False
            End If

            ' The form factor is a plain decimal, so no unit conversion is needed and the bounds
            ' are formatted directly. 0 and 1 are both accepted, while 1.2 is rejected.
            If UtilModule.IsValidNumber(mdecFormFactor) Then
                ldecValueDownDefault = 0D
                ldecValueUpDefault = 1D
                If mdecFormFactor > ldecValueUpDefault Or mdecFormFactor < ldecValueDownDefault Then
                    ErrorStack.Push(New ValidationItem(NameSuffix,
                                                        ResourcesUtil.GetString(STR_FORM_FACTOR_BETWEEN,
                                                                      UtilModule.FormatNumber(mintIndex),
                                                                      UtilModule.FormatNumber(ldecValueDownDefault),
                                                                      UtilModule.FormatNumber(ldecValueUpDefault)),
                                                        enumSeverity.Errors,
                                                        85,
                                                        BaseEquipmentType.None))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix,
                                                ResourcesUtil.GetString(STR_FORM_FACTOR_INVALID,
                                                                      UtilModule.FormatNumber(mintIndex)),
                                                enumSeverity.Errors,
                                                        85,
                                                        BaseEquipmentType.None))
                mboolIsValid = False
            End If

            ' The percentage must lie in 0–100 inclusive; for example, 120 pushes the BETWEEN
            ' message with 0 and 100. A value that fails the validity test is reported as INVALID
            ' and is not range-checked.
            If UtilModule.IsValidNumber(mdecPercentageTimeOpen) Then
                ldecValueDownDefault = 0D
                ldecValueUpDefault = 100D
                If mdecPercentageTimeOpen > ldecValueUpDefault Or mdecPercentageTimeOpen < ldecValueDownDefault Then
                    ErrorStack.Push(New ValidationItem(NameSuffix,
                                                        ResourcesUtil.GetString(STR_PERCENTAGE_TIME_OPEN_BETWEEN,
                                                                      UtilModule.FormatNumber(mintIndex),
                                                                      UtilModule.FormatNumber(ldecValueDownDefault),
                                                                      UtilModule.FormatNumber(ldecValueUpDefault)),
                                                        enumSeverity.Errors,
                        86,
                        BaseEquipmentType.None))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix,
                                                ResourcesUtil.GetString(STR_PERCENTAGE_TIME_OPEN_INVALID,
                                                                      UtilModule.FormatNumber(mintIndex)),
                                                enumSeverity.Errors,
                        86,
                        BaseEquipmentType.None))
                mboolIsValid = False
            End If

            ' The same stack instance the caller passed in, if any, is returned. This lets several
            ' openings be validated into one shared stack by chaining calls.
            Return ErrorStack
        End Function

#End Region 'Methods

    End Class

End Namespace
