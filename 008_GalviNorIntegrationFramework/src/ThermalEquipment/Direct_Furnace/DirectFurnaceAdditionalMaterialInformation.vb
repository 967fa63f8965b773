' Holds and checks the extra material data a direct furnace calculation uses for one material: its
' type, whether it fuses, its feed flow, inlet temperature, humidity, specific heat, reacting
' share, energy released and gas releases. Values are set freely through the properties.
' ValidateEquipment then checks every field in a fixed order. It pushes a coded, localized
' ValidationItem for each failure and leaves the overall result in IsValid. The copy constructor
' and GetHashCode both cover the same fields. ResetFusionInformation puts only the two fusion
' values back to their defaults.
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources

Namespace ThermalEquipment.Direct_Furnace

    ''' <summary>
    ''' Describes the type of material involved in direct model calculation.
    ''' </summary>
    <Serializable(), CLSCompliant(True)> Public Class DirectFurnaceAdditionalMaterialInformation
        Implements IDirectFurnaceAdditionalMaterialInformation


#Region "Variable Declarations"

        ''' <summary>
        ''' Starts as an empty string in the default constructor. It is copied as is by the copy
        ''' constructor.
        ''' </summary>
        Private mstrDescription As String
        Private menumMaterialType As enumFurnaceMaterialType

        ' Is fusing
        Private mboolIsFusing As Boolean
        ''' <summary>
        ''' The latent heat and fusing temperature are validated only when mboolIsFusing is True.
        ''' While it is False they keep whatever values they hold and are never checked.
        ''' </summary>
        Private mobjFusingLatentHeat As LatentHeat
        Private mobjFusingTemperature As Temperature

        ' Generic
        Private mobjFlowrate As MassFlow
        ''' <summary>
        ''' Validated only against a lower bound of -20 °C. No upper limit is applied.
        ''' </summary>
        Private mobjTemperatureIn As Temperature
        ''' <summary>
        ''' Holds a DryWet measure despite the prefix. Validation accepts 0 to 100 on the Dry scale,
        ''' both ends included.
        ''' </summary>
        Private mdecHumidity As DryWet
        Private mobjCp As SpecificHeat
        ''' <summary>
        ''' Plain Decimal percentage, checked to lie between 0 and 100 inclusive. Exactly 100 passes
        ''' and 100.1 fails.
        ''' </summary>
        Private mdecReactingPercentage As Decimal
        Private mobjEnergyReleased As LatentHeat
        Private mdecPercentageFoundInFinalProduct As Decimal
        ''' <summary>
        ''' The CO, CO2 and O2 amounts get no range check. Validation only rejects values that
        ''' UtilModule.IsValidNumber refuses.
        ''' </summary>
        Private mdecCOReleased As Decimal
        Private mdecCO2Released As Decimal
        Private mdecO2Released As Decimal

        ''' <summary>
        ''' Set to True at the start of every ValidateEquipment run and cleared by any failed check.
        ''' Nothing else changes it apart from the constructors.
        ''' </summary>
        Private mboolIsValid As Boolean

#End Region

#Region "Error Values"

        ''' <summary>
        ''' Keys into the localized resources passed to ResourcesUtil.GetString. The _HIGHER_THAN
        ''' keys are formatted with one bound plus a unit symbol. The _BETWEEN keys take two bounds,
        ''' plus a unit symbol when the value is a measure.
        ''' </summary>
        Private Const STR_FUSING_LATENT_HEAT_INVALID As Integer = 10518
        Private Const STR_FUSING_LATENT_HEAT_HIGHER_THAN As Integer = 10519
        Private Const STR_FUSING_TEMPERATURE_INVALID As Integer = 10520
        Private Const STR_FUSING_TEMPERATURE_BETWEEN As Integer = 10521

        Private Const STR_FLOW_INVALID As Integer = 10522
        Private Const STR_FLOW_HIGHER_THAN As Integer = 10523
        Private Const STR_TEMPERATURE_IN_INVALID As Integer = 10524
        Private Const STR_TEMPERATURE_IN_HIGHER_THAN As Integer = 10525
        Private Const STR_HUMIDITY_IN_INVALID As Integer = 10526
        Private Const STR_HUMIDITY_IN_BETWEEN As Integer = 10527
        Private Const STR_CP_IN_INVALID As Integer = 10528
        Private Const STR_CP_IN_HIGHER_THAN As Integer = 10529
        Private Const STR_MATERIAL_REACTING_PERCENTAGE_INVALID As Integer = 10530
        Private Const STR_MATERIAL_REACTING_PERCENTAGE_BETWEEN As Integer = 10531
        Private Const STR_PERCENTAGE_REACTING_FOUND_IN_FINAL_PRODUCT_INVALID As Integer = 10532
        Private Const STR_PERCENTAGE_REACTING_FOUND_IN_FINAL_PRODUCT_BETWEEN As Integer = 10533
        Private Const STR_CO_INVALID As Integer = 10534
        Private Const STR_CO2_INVALID As Integer = 10535
        Private Const STR_O2_INVALID As Integer = 10536

#End Region

#Region "Properties"

        ''' <summary>
        ''' Every setter stores the given value or object reference directly. None of them
        ''' validates, builds a new measure or clears mboolIsValid, so IsValid can describe older
        ''' values until ValidateEquipment runs again.
        ''' </summary>
        Public Property [Description] As String Implements IDirectFurnaceAdditionalMaterialInformation.Description
            Get
                Return mstrDescription
            End Get
            Set(Value As String)
                mstrDescription = Value
            End Set
        End Property

        ''' <summary>
        ''' Switching this on makes ValidateEquipment check FusingLatentHeat and FusingTemperature
        ''' as well. Switching it off does not reset those two values; ResetFusionInformation does
        ''' that.
        ''' </summary>
        Public Property IsFusing As Boolean Implements IDirectFurnaceAdditionalMaterialInformation.IsFusing
            Get
                Return mboolIsFusing
            End Get
            Set(Value As Boolean)
                mboolIsFusing = Value
            End Set
        End Property

        Public Property CO2Released As Decimal Implements IDirectFurnaceAdditionalMaterialInformation.CO2Released
            Get
                Return mdecCO2Released
            End Get
            Set(Value As Decimal)
                mdecCO2Released = Value
            End Set
        End Property

        Public Property COReleased As Decimal Implements IDirectFurnaceAdditionalMaterialInformation.COReleased
            Get
                Return mdecCOReleased
            End Get
            Set(Value As Decimal)
                mdecCOReleased = Value
            End Set
        End Property


        ''' <summary>
        ''' Only checked by IsValidNumber during validation. Any valid number, including a negative
        ''' one, is accepted.
        ''' </summary>
        Public Property EnergyReleased As LatentHeat Implements IDirectFurnaceAdditionalMaterialInformation.EnergyReleased
            Get
                Return mobjEnergyReleased
            End Get
            Set(Value As LatentHeat)
                mobjEnergyReleased = Value
            End Set
        End Property

        Public Property Flowrate As MassFlow Implements IDirectFurnaceAdditionalMaterialInformation.Flowrate
            Get
                Return mobjFlowrate
            End Get
            Set(Value As MassFlow)
                mobjFlowrate = Value
            End Set
        End Property

        Public Property FusingLatentHeat As LatentHeat Implements IDirectFurnaceAdditionalMaterialInformation.FusingLatentHeat
            Get
                Return mobjFusingLatentHeat
            End Get
            Set(Value As LatentHeat)
                mobjFusingLatentHeat = Value
            End Set
        End Property

        Public Property FusingTemperature As Temperature Implements IDirectFurnaceAdditionalMaterialInformation.FusingTemperature
            Get
                Return mobjFusingTemperature
            End Get
            Set(Value As Temperature)
                mobjFusingTemperature = Value
            End Set
        End Property

        ''' <summary>
        ''' The unit the caller sets here decides which unit symbol appears in the humidity range
        ''' message. The bounds are converted into that unit.
        ''' </summary>
        Public Property Humidity As DryWet Implements IDirectFurnaceAdditionalMaterialInformation.Humidity
            Get
                Return mdecHumidity
            End Get
            Set(Value As DryWet)
                mdecHumidity = Value
            End Set
        End Property

        Public Property MaterialType As enumFurnaceMaterialType Implements IDirectFurnaceAdditionalMaterialInformation.MaterialType
            Get
                Return menumMaterialType
            End Get
            Set(Value As enumFurnaceMaterialType)
                menumMaterialType = Value
            End Set
        End Property

        Public Property O2Released As Decimal Implements IDirectFurnaceAdditionalMaterialInformation.O2Released
            Get
                Return mdecO2Released
            End Get
            Set(Value As Decimal)
                mdecO2Released = Value
            End Set
        End Property

        ''' <summary>
        ''' Same 0 to 100 inclusive rule as ReactingPercentage. A failure is reported under code 59.
        ''' </summary>
        Public Property PercentageFoundInFinalProduct As Decimal Implements IDirectFurnaceAdditionalMaterialInformation.PercentageFoundInFinalProduct
            Get
                Return mdecPercentageFoundInFinalProduct
            End Get
            Set(Value As Decimal)
                mdecPercentageFoundInFinalProduct = Value
            End Set
        End Property

        Public Property ReactingPercentage As Decimal Implements IDirectFurnaceAdditionalMaterialInformation.ReactingPercentage
            Get
                Return mdecReactingPercentage
            End Get
            Set(Value As Decimal)
                mdecReactingPercentage = Value
            End Set
        End Property

        Public Property Cp As SpecificHeat Implements IDirectFurnaceAdditionalMaterialInformation.Cp
            Get
                Return mobjCp
            End Get
            Set(Value As SpecificHeat)
                mobjCp = Value
            End Set
        End Property

        Public Property TemperatureIn As Temperature Implements IDirectFurnaceAdditionalMaterialInformation.TemperatureIn
            Get
                Return mobjTemperatureIn
            End Get
            Set(Value As Temperature)
                mobjTemperatureIn = Value
            End Set
        End Property

        ''' <summary>
        ''' Reports the outcome of the last ValidateEquipment call. Before any call it is True from
        ''' the default constructor, or whatever the source held for a copied instance.
        ''' </summary>
        Public ReadOnly Property IsValid As Boolean Implements IDirectFurnaceAdditionalMaterialInformation.IsValid
            Get
                Return mboolIsValid
            End Get
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' These defaults pass every check in ValidateEquipment. A zero flow passes because the
        ''' flow bound is inclusive, and 25 °C inlet is above -20 °C. So a fresh instance still
        ''' validates as True.
        ''' </summary>
        Public Sub New()

            mstrDescription = ""
            menumMaterialType = enumFurnaceMaterialType.Solid

            mboolIsFusing = False
            ' The same fusion defaults are restored by ResetFusionInformation. A change here
            ' should be kept in step with that method.
            mobjFusingLatentHeat = New LatentHeat(270.0, LatentHeat.Unit.KiloJouleKilo)
            mobjFusingTemperature = New Temperature(1480, Temperature.Unit.Celsius)

            ' The measures are built in explicit units. Later comparisons against bounds in other
            ' units rely on the measure types converting between units.
            mobjFlowrate = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
            mobjTemperatureIn = New Temperature(25, Temperature.Unit.Celsius)
            mdecHumidity = New DryWet(0, DryWet.Unit.Dry)
            mobjCp = New SpecificHeat(0.49, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
            mdecReactingPercentage = 0
            mobjEnergyReleased = New LatentHeat(0, LatentHeat.Unit.KiloJouleKilo)
            mdecPercentageFoundInFinalProduct = 0
            mdecCOReleased = 0
            mdecCO2Released = 0
            mdecO2Released = 0

            ' Starts valid even though no validation has run yet.
            mboolIsValid = True
        End Sub

        ''' <summary>
        ''' Copie must not be Nothing, since its properties are read right away. Reading them from
        ''' Nothing raises a NullReferenceException.
        ''' </summary>
        Public Sub New(ByVal Copie As IDirectFurnaceAdditionalMaterialInformation)

            ' Runs the default constructor first, so every field has a value before it is
            ' overwritten with the source's data below.
            Me.New()

            mstrDescription = Copie.Description
            menumMaterialType = Copie.MaterialType

            mboolIsFusing = Copie.IsFusing
            ' Each measure is rebuilt through the matching type's constructor that takes a
            ' measure, rather than by assigning the source's reference.
            mobjFusingLatentHeat = New LatentHeat(Copie.FusingLatentHeat)
            mobjFusingTemperature = New Temperature(Copie.FusingTemperature)

            mobjFlowrate = New MassFlow(Copie.Flowrate)
            mobjTemperatureIn = New Temperature(Copie.TemperatureIn)
            mdecHumidity = New DryWet(Copie.Humidity)
            mobjCp = New SpecificHeat(Copie.Cp)
            mdecReactingPercentage = Copie.ReactingPercentage
            mobjEnergyReleased = New LatentHeat(Copie.EnergyReleased)
            mdecPercentageFoundInFinalProduct = Copie.PercentageFoundInFinalProduct
            mdecCOReleased = Copie.COReleased
            mdecCO2Released = Copie.CO2Released
            mdecO2Released = Copie.O2Released

            ' The source's validity flag is carried over as is. It is not recomputed, so the copy
            ' is only as current as the source's last validation.
            mboolIsValid = Copie.IsValid

        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Combines every data field with XOR, but leaves out mboolIsValid, so running validation
        ''' never changes the hash. Because XOR is used, two fields with equal hashes cancel each
        ''' other out.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer

            ' The seed 23 makes an instance whose field hashes all XOR to zero still hash to 23,
            ' not 0.
            Dim intHashCode As Integer = 23

            intHashCode = intHashCode Xor mstrDescription.GetHashCode
            ' The enum and Boolean hashes get small offsets (+23 and +29) before the XOR. In .NET,
            ' False hashes to 0 and True to 1, so the fusing flag adds 29 or 30 rather than 0 or
            ' 1.
            intHashCode = intHashCode Xor (menumMaterialType.GetHashCode + 23)

            intHashCode = intHashCode Xor (mboolIsFusing.GetHashCode + 29)
            intHashCode = intHashCode Xor mobjFusingLatentHeat.GetHashCode
            intHashCode = intHashCode Xor mobjFusingTemperature.GetHashCode
            intHashCode = intHashCode Xor mobjFlowrate.GetHashCode
            intHashCode = intHashCode Xor mobjTemperatureIn.GetHashCode
            intHashCode = intHashCode Xor mdecHumidity.GetHashCode
            intHashCode = intHashCode Xor mobjCp.GetHashCode
            intHashCode = intHashCode Xor mdecReactingPercentage.GetHashCode
            intHashCode = intHashCode Xor mobjEnergyReleased.GetHashCode
            intHashCode = intHashCode Xor mdecPercentageFoundInFinalProduct.GetHashCode
            intHashCode = intHashCode Xor mdecCO2Released.GetHashCode
            intHashCode = intHashCode Xor mdecCOReleased.GetHashCode
            intHashCode = intHashCode Xor mdecO2Released.GetHashCode

            ' Assigning to the function name sets the return value; the function then ends
            ' normally.
            GetHashCode = intHashCode

        End Function

        ''' <summary>
        ''' Checks each field in a fixed order: the fusion fields (only when IsFusing is True), then
        ''' flow, inlet temperature, humidity, Cp, reacting percentage, energy released, the
        ''' final-product percentage, and CO, CO2 and O2. Each failure pushes one item tagged with
        ''' NameSuffix and a code from 51 to 62. The same stack is returned, so several objects can
        ''' be validated into one shared stack.
        ''' </summary>
        Public Function ValidateEquipment(ByVal NameSuffix As String, _
                                              Optional ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem) = Nothing) _
                                              As Stack(Of BaseFramework.ValidationItem) Implements IDirectFurnaceAdditionalMaterialInformation.ValidateEquipment

            ' With no stack given, a new one is created. Otherwise items are added on top of
            ' whatever the caller's stack already holds.
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of BaseFramework.ValidationItem)

            ' These are reused for every measure check. Each block assigns fresh bounds and a
            ' fresh unit before using them, so nothing carries over from one check to the next.
            Dim objLowerBound, objHigherBound As AMeasure
            Dim objUnit As AUnit

            ' Resetting first means a previously invalid instance can become valid again. After
            ' that, each failed check below only ever sets the flag to False.
            mboolIsValid = True

            ' Both fusion checks are skipped entirely when the material does not fuse, so codes 51
            ' and 52 can only appear for fusing materials.
            If mboolIsFusing Then
                ' A value that IsValidNumber rejects gets the plain _INVALID message. Only a valid
                ' number goes on to the bound comparison.
                If UnitUtil.IsValidNumber(mobjFusingLatentHeat) Then
                    objLowerBound = New LatentHeat(0, LatentHeat.Unit.KiloJouleKilo)
                    ' The comparison is strict, so exactly 0 kJ/kg passes. Any negative latent
                    ' heat fails with code 51.
                    If mobjFusingLatentHeat < objLowerBound Then
                        ' Finds the unit the value is currently shown in, so the message can state
                        ' the bound in the user's own unit. If the symbol cannot be matched, it
                        ' falls back to kJ/kg on the next line.
                        objUnit = UnitUtil.SymbolToUnit(mobjFusingLatentHeat.CurrentUnitSymbol, LatentHeat.Unit.BaseUnit)
                        If objUnit Is Nothing Then objUnit = LatentHeat.Unit.KiloJouleKilo
                        ' The bound is converted into objUnit and formatted before being put into
                        ' the message, together with objUnit's symbol.
                        ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                                         ResourcesUtil.GetString(STR_FUSING_LATENT_HEAT_HIGHER_THAN, _
                                                                                                 UtilModule.FormatNumber(objLowerBound.Value(CType(objUnit, AMeasure.Unit)), 1, Nothing), _
                                                                                                 objUnit.Symbol), _
                                                                         BaseFramework.enumSeverity.Errors, 51))
                        ' The loop does not stop here. Later checks still run, so one call reports
                        ' every failing field, not just the first.
                        mboolIsValid = False
                    End If
                Else
                    ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUSING_LATENT_HEAT_INVALID), BaseFramework.enumSeverity.Errors, 51))
                    mboolIsValid = False
                End If

                ' The valid range is 25 to 2000 °C, both ends included. Example: for a value held
                ' in Fahrenheit, the message shows the bounds converted, 77 and 3632 °F (25 × 1.8
                ' + 32 and 2000 × 1.8 + 32).
                If UnitUtil.IsValidNumber(mobjFusingTemperature) Then
                    objLowerBound = New Temperature(25, Temperature.Unit.Celsius)
                    objHigherBound = New Temperature(2000, Temperature.Unit.Celsius)
                    ' Or does not short-circuit, so both comparisons are evaluated. Either one
                    ' being true fails the value.
                    If mobjFusingTemperature > objHigherBound Or mobjFusingTemperature < objLowerBound Then
                        ' Same unit lookup as for the latent heat, with Celsius as the fallback
                        ' when the symbol is not recognised.
                        objUnit = UnitUtil.SymbolToUnit(mobjFusingTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                        If objUnit Is Nothing Then objUnit = Temperature.Unit.Celsius
                        ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                                         ResourcesUtil.GetString(STR_FUSING_TEMPERATURE_BETWEEN, _
                                                                                                 UtilModule.FormatNumber(objLowerBound.Value(CType(objUnit, AMeasure.Unit)), 1, Nothing), _
                                                                                                 UtilModule.FormatNumber(objHigherBound.Value(CType(objUnit, AMeasure.Unit)), 1, Nothing), _
                                                                                                 objUnit.Symbol), _
                                                                         BaseFramework.enumSeverity.Errors, 52))
                        mboolIsValid = False
                    End If
                Else
                    ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUSING_TEMPERATURE_INVALID), BaseFramework.enumSeverity.Errors, 52))
                    mboolIsValid = False
                End If

            End If

            ' Flowrate
            If UnitUtil.IsValidNumber(mobjFlowrate) Then
                ' The flow only has to be zero or more. The default 0 kg/s passes, and -0.5 kg/s
                ' fails with code 53.
                objLowerBound = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
                If mobjFlowrate < objLowerBound Then
                    objUnit = UnitUtil.SymbolToUnit(mobjFlowrate.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    If objUnit Is Nothing Then objUnit = MassFlow.Unit.KiloPerSecond
                    ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                                     ResourcesUtil.GetString(STR_FLOW_HIGHER_THAN, _
                                                                                             UtilModule.FormatNumber(objLowerBound.Value(CType(objUnit, AMeasure.Unit)), 1, Nothing), _
                                                                                             objUnit.Symbol), _
                                                                     BaseFramework.enumSeverity.Errors, 53))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLOW_INVALID), BaseFramework.enumSeverity.Errors, 53))
                mboolIsValid = False
            End If

            ' Temperature in
            If UnitUtil.IsValidNumber(mobjTemperatureIn) Then
                ' The inlet temperature only needs to be at least -20 °C. Very high temperatures
                ' pass this check.
                objLowerBound = New Temperature(-20, Temperature.Unit.Celsius)
                If mobjTemperatureIn < objLowerBound Then
                    objUnit = UnitUtil.SymbolToUnit(mobjTemperatureIn.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If objUnit Is Nothing Then objUnit = Temperature.Unit.Celsius
                    ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                                     ResourcesUtil.GetString(STR_TEMPERATURE_IN_HIGHER_THAN, _
                                                                                             UtilModule.FormatNumber(objLowerBound.Value(CType(objUnit, AMeasure.Unit)), 1, Nothing), _
                                                                                             objUnit.Symbol), _
                                                                     BaseFramework.enumSeverity.Errors, 54))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_TEMPERATURE_IN_INVALID), BaseFramework.enumSeverity.Errors, 54))
                mboolIsValid = False
            End If

            ' Humidity
            If UnitUtil.IsValidNumber(mdecHumidity) Then
                ' Bounds are built on the Dry scale and converted into the value's own unit for
                ' comparison and display.
                objLowerBound = New DryWet(0, DryWet.Unit.Dry)
                objHigherBound = New DryWet(100, DryWet.Unit.Dry)
                If mdecHumidity > objHigherBound Or mdecHumidity < objLowerBound Then
                    objUnit = UnitUtil.SymbolToUnit(mdecHumidity.CurrentUnitSymbol, DryWet.Unit.BaseUnit)
                    If objUnit Is Nothing Then objUnit = DryWet.Unit.Wet
                    ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                                     ResourcesUtil.GetString(STR_HUMIDITY_IN_BETWEEN, _
                                                                                             UtilModule.FormatNumber(objLowerBound.Value(CType(objUnit, AMeasure.Unit)), 1, Nothing), _
                                                                                             UtilModule.FormatNumber(objHigherBound.Value(CType(objUnit, AMeasure.Unit)), 1, Nothing), _
                                                                                             objUnit.Symbol), _
                                                                     BaseFramework.enumSeverity.Errors, 55))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_HUMIDITY_IN_INVALID), BaseFramework.enumSeverity.Errors, 55))
                mboolIsValid = False
            End If

            ' Cp
            If UnitUtil.IsValidNumber(mobjCp) Then
                ' Cp only needs to be zero or more. The default of 0.49 kJ/(kg·°C) passes.
                objLowerBound = New SpecificHeat(0, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                If mobjCp < objLowerBound Then
                    objUnit = UnitUtil.SymbolToUnit(mobjCp.CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit)
                    If objUnit Is Nothing Then objUnit = SpecificHeat.Unit.KiloJoulePerKilogramCelsius
                    ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                                     ResourcesUtil.GetString(STR_CP_IN_HIGHER_THAN, _
                                                                                             UtilModule.FormatNumber(objLowerBound.Value(CType(objUnit, AMeasure.Unit)), 1, Nothing), _
                                                                                             objUnit.Symbol), _
                                                                     BaseFramework.enumSeverity.Errors, 56))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_CP_IN_INVALID), BaseFramework.enumSeverity.Errors, 56))
                mboolIsValid = False
            End If

            ' Reacting percentage
            If UtilModule.IsValidNumber(mdecReactingPercentage) Then
                ' Plain Decimals are compared directly with no unit conversion, so the message
                ' gets only the two formatted bounds and no unit symbol.
                Dim decLowerBound, decHigherBound As Decimal
                decLowerBound = 0
                decHigherBound = 100
                If mdecReactingPercentage > decHigherBound Or mdecReactingPercentage < decLowerBound Then
                    ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                                     ResourcesUtil.GetString(STR_MATERIAL_REACTING_PERCENTAGE_BETWEEN, _
                                                                                             UtilModule.FormatNumber(decLowerBound, 1, Nothing), _
                                                                                             UtilModule.FormatNumber(decHigherBound, 1, Nothing)), _
                                                                     BaseFramework.enumSeverity.Errors, 57))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_MATERIAL_REACTING_PERCENTAGE_BETWEEN), BaseFramework.enumSeverity.Errors, 57))
                mboolIsValid = False
            End If

            ' Energy released 
            If UnitUtil.IsValidNumber(mobjEnergyReleased) Then
            Else
                ' EnergyReleased has no range check. An error with code 58 is raised only when
                ' IsValidNumber rejects the value.
                ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                                 ResourcesUtil.GetString(STR_MATERIAL_REACTING_PERCENTAGE_INVALID), _
                                                                 BaseFramework.enumSeverity.Errors, 58))
                mboolIsValid = False
            End If

            ' Percentage reacting found in final product
            If UtilModule.IsValidNumber(mdecPercentageFoundInFinalProduct) Then
                ' These locals are declared again inside this block. Their scope is the If block,
                ' so they do not clash with the ones used for the reacting percentage.
                Dim decLowerBound, decHigherBound As Decimal
                decLowerBound = 0
                decHigherBound = 100
                If mdecPercentageFoundInFinalProduct > decHigherBound Or mdecPercentageFoundInFinalProduct < decLowerBound Then
                    ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                                     ResourcesUtil.GetString(STR_PERCENTAGE_REACTING_FOUND_IN_FINAL_PRODUCT_BETWEEN, _
                                                                                             UtilModule.FormatNumber(decLowerBound, 1, Nothing), _
                                                                                             UtilModule.FormatNumber(decHigherBound, 1, Nothing)), _
                                                                     BaseFramework.enumSeverity.Errors, 59))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_PERCENTAGE_REACTING_FOUND_IN_FINAL_PRODUCT_INVALID), BaseFramework.enumSeverity.Errors, 59))
                mboolIsValid = False
            End If

            ' Mass CO
            If UtilModule.IsValidNumber(mdecCOReleased) Then
            Else
                ' CO, CO2 and O2 each produce their own error, coded 60, 61 and 62. This happens
                ' only when UtilModule.IsValidNumber rejects the value.
                ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                                 ResourcesUtil.GetString(STR_CO_INVALID), _
                                                                 BaseFramework.enumSeverity.Errors, 60))
                mboolIsValid = False
            End If

            ' Mass CO2
            If UtilModule.IsValidNumber(mdecCO2Released) Then
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                                 ResourcesUtil.GetString(STR_CO2_INVALID), _
                                                                 BaseFramework.enumSeverity.Errors, 61))
                mboolIsValid = False
            End If

            ' Mass O2
            If UtilModule.IsValidNumber(mdecO2Released) Then
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                                 ResourcesUtil.GetString(STR_O2_INVALID), _
                                                                 BaseFramework.enumSeverity.Errors, 62))
                mboolIsValid = False
            End If


            ' Returns the same stack object that was passed in, or the one created above, now
            ' holding any new items.
            ValidateEquipment = ErrorStack
        End Function

        ''' <summary>
        ''' Restores the fusion defaults of 270 kJ/kg and 1480 °C, the same values the default
        ''' constructor sets. It leaves IsFusing and IsValid unchanged, so validation must run again
        ''' to update IsValid.
        ''' </summary>
        Public Sub ResetFusionInformation() Implements IDirectFurnaceAdditionalMaterialInformation.ResetFusionInformation

            ' New measure objects are created each time, so no earlier FusingLatentHeat or
            ' FusingTemperature object is reused.
            mobjFusingLatentHeat = New LatentHeat(270.0, LatentHeat.Unit.KiloJouleKilo)
            mobjFusingTemperature = New Temperature(1480, Temperature.Unit.Celsius)

        End Sub

#End Region

    End Class

End Namespace
