' Models a flash condenser whose flash steam is either entered directly as a steam flow or
' computed from a liquid flow and its temperature before flashing. EstimationMethod picks the
' source inside LiquidToFlashFlow, and the SteamFlow getter returns that result. As a consequence,
' Equals, GetHashCode, ValidateEquipment, CalculateHeatLoad and the copy constructor all see the
' computed flow rather than the stored field when the temperature-difference method is active.
' ValidateEquipment checks only the inputs the current method uses, and IsFieldVisible hides the
' other input. The FlashCondenserHX values start at Decimal.MaxValue, the same value the
' calculations return when they cannot produce a result.
Option Strict On
Option Explicit On
Option Infer Off
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports System.Text
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Boiler_Room.FlashCondenser_System
<Serializable, CLSCompliant( True )>
Public Class FlashCondenser
    Inherits BaseEquipment
    Implements IFlashCondenser

#Region "Member variables"

    Private menumFlashUtilisation As enumFlashUtilisation
    Private mstrDeaeratorName As String
    Private mstrFlashStreamName As String
    Private menumEstimationMethod As enumEstimationMethod
    ''' <summary>
    ''' Liquid flow used only by the temperature-difference method to compute flash steam.
    ''' </summary>
    Private mdecLiquidflow As VolumeFlowLiquid
    ''' <summary>
    ''' Stored steam flow, returned by the SteamFlow getter only under the SteamFlowRate method;
    ''' under any other method it is kept but not read through SteamFlow.
    ''' </summary>
    Private mdecSteamFlow As SteamProduction
    Private mdblTemperatureBeforeFlash As Temperature
    Private mboolTwoPhaseFlow As Boolean
    ''' <summary>
    ''' Created lazily by LiquidToFlashFlow; SteamEnthalpie and CalculateHeatLoad build their own
    ''' SteamProperties instead of using this one.
    ''' </summary>
    Private SteamProp As AirSteam.SteamProperties

#Region "FlashCondenserHX"
    ''' <summary>
    ''' The heat-exchanger inputs start at Decimal.MaxValue until set; the copy constructor, Equals
    ''' and GetHashCode carry them along.
    ''' </summary>
    Private mdecCp As SpecificHeat = New SpecificHeat( Decimal.MaxValue )
    Private mdecFlowrate As Decimal = Decimal.MaxValue
    Private mdecTin As Temperature = New Temperature( Decimal.MaxValue )
    Private mdecTout As Temperature = New Temperature( Decimal.MaxValue )
    Private mboolUseNTUMethod As Boolean = False
    ''' <summary>
    ''' Each condenser owns its own calculator; the copy constructor builds a new one from the
    ''' source's calculator.
    ''' </summary>
    Private mobjNTUCalculator As New NTUCalculator
#End Region

#Region "Error Messages"

    ''' <summary>
    ''' Resource ids for validation messages, passed to ResourcesUtil.GetString in
    ''' ValidateEquipment.
    ''' </summary>
    Const STR_FLOW_OUT_OF_RANGE As Integer = 1122
    Const STR_FLOW_INVALID As Integer = 1123
    Const STR_LIQUID_TEMP_BEFORE_FLASH_OUT_OF_RANGE As Integer = 1124
    Const STR_LIQUID_TEMP_BEFORE_FLASH_INVALID As Integer = 1125
#End Region

#End Region

#Region "Public properties"
    Public Property DeaeratorName As String Implements IFlashCondenser.DeaeratorName
        Get
            Return mstrDeaeratorName
        End Get
        Set( ByVal value As String )
            mstrDeaeratorName = value
        End Set
    End Property

    Public Property EstimationMethod As enumEstimationMethod Implements IFlashCondenser.EstimationMethod
        Get
            Return menumEstimationMethod
        End Get
        Set( ByVal value As enumEstimationMethod )
            menumEstimationMethod = value
        End Set
    End Property

    Public Property FlashUtilisation As enumFlashUtilisation Implements IFlashCondenser.FlashUtilisation
        Get
            Return menumFlashUtilisation
        End Get
        Set( ByVal value As enumFlashUtilisation )
            menumFlashUtilisation = value
        End Set
    End Property

    Public Property TemperatureBeforeFlash As Temperature Implements IFlashCondenser.TemperatureBeforeFlash
        Get
            Return mdblTemperatureBeforeFlash
        End Get
        Set( ByVal value As Temperature )
            ' The setter wraps the incoming value in a new Temperature instead of storing the
            ' caller's instance.
            mdblTemperatureBeforeFlash = New Temperature( value )
        End Set
    End Property

    Public Property LiquidFlow As VolumeFlowLiquid Implements IFlashCondenser.LiquidFlow
        Get
            Return mdecLiquidflow
        End Get
        Set( ByVal value As VolumeFlowLiquid )
            mdecLiquidflow = value
        End Set
    End Property

    ''' <summary>
    ''' Reading goes through LiquidToFlashFlow, so a value set here reads back unchanged only under
    ''' the SteamFlowRate method; under TemperatureDifference the getter computes the flow from
    ''' LiquidFlow and TemperatureBeforeFlash.
    ''' </summary>
    Public Property SteamFlow As SteamProduction Implements IFlashCondenser.SteamFlow
        Get
            Return LiquidToFlashFlow()
        End Get
        Set( ByVal value As SteamProduction )
            mdecSteamFlow = value
        End Set
    End Property

    Public Property FlashStreamName As String Implements IFlashCondenser.StreamName
        Get
            Return mstrFlashStreamName
        End Get
        Set( ByVal value As String )
            mstrFlashStreamName = value
        End Set
    End Property

    Public Property TwoPhaseFlow As Boolean Implements IFlashCondenser.TwoPhaseFlow
        Get
            Return mboolTwoPhaseFlow
        End Get
        Set( ByVal value As Boolean )
            mboolTwoPhaseFlow = value
        End Set
    End Property
#Region "FlashCondenserHX"
    Public Property Cp As SpecificHeat Implements IFlashCondenser.Cp
        Get
            Return mdecCp
        End Get
        Set( ByVal value As SpecificHeat )
            mdecCp = value
        End Set
    End Property

    Public Property Flowrate As Decimal Implements IFlashCondenser.Flowrate
        Get
            Return mdecFlowrate
        End Get
        Set( ByVal value As Decimal )
            mdecFlowrate = value
        End Set
    End Property

    Public Property NTUCalculator As NTUCalculator Implements IFlashCondenser.NTUCalculator
        Get
            Return mobjNTUCalculator
        End Get
        Set( ByVal value As NTUCalculator )
            mobjNTUCalculator = value
        End Set
    End Property

    Public Property Tin As Temperature Implements IFlashCondenser.Tin
        Get
            Return mdecTin
        End Get
        Set( ByVal value As Temperature )
            mdecTin = value
        End Set
    End Property

    Public Property Tout As Temperature Implements IFlashCondenser.Tout
        Get
            Return mdecTout
        End Get
        Set( ByVal value As Temperature )
            mdecTout = value
        End Set
    End Property

    Public Property UseNTUMethod As Boolean Implements IFlashCondenser.UseNTUMethod
        Get
            Return mboolUseNTUMethod
        End Get
        Set( ByVal value As Boolean )
            mboolUseNTUMethod = value
        End Set
    End Property

    ''' <summary>
    ''' Always True for this equipment type.
    ''' </summary>
    Public ReadOnly Property CanCondense As Boolean Implements IFlashCondenser.CanCondense
        Get
            Return True
        End Get
    End Property
#End Region

#End Region

#Region "Constructors"

    Public Sub New()
        ' Delegates to the named constructor with an empty name.
        Me.New( "" )
    End Sub

    Public Sub New( ByVal Name As String )
        MyBase.New()
        MyBase.Name = Name
        EquipmentType = BaseEquipmentType.FLASHCONDENSER
        IsValid = True
        ' Defaults: flash not recovered, entered steam flow as the method, 110 °C before the
        ' flash, and 5 t/h for both steam and liquid flow.
        menumFlashUtilisation = enumFlashUtilisation.FlashNotRecovered
        mstrDeaeratorName = ""
        mstrFlashStreamName = ""
        menumEstimationMethod = enumEstimationMethod.SteamFlowRate
        mdblTemperatureBeforeFlash = New Temperature( 110 )
        ' The enthalpy passed in is the latent heat at 100 °C from SteamEnthalpie, the same value
        ' every SteamProduction in this class is built with.
        mdecSteamFlow = New SteamProduction( 5, SteamEnthalpie(), SteamProduction.Unit.MetricTonPerHour )
        ' The water density is derived once from the starting 110 °C; the TemperatureBeforeFlash
        ' setter does not rebuild it later.
        mdecLiquidflow = New VolumeFlowLiquid( 5, Density.GenerateWaterDensity(mdblTemperatureBeforeFlash), DirectCast(AbstractVolumeFlow.Unit.MetricTonPerHour, AbstractVolumeFlow.Unit) )
        mboolTwoPhaseFlow = False
    End Sub

    Public Sub New( ByVal FlashCondenser As IFlashCondenser,
                    Optional ByVal CopyReferences As Boolean = True )
        MyBase.New( CType( FlashCondenser, IEquipment ) )
        MyBase.Name = FlashCondenser.Name
        EquipmentType = BaseEquipmentType.FLASHCONDENSER
        IsValid = FlashCondenser.IsValid
        menumFlashUtilisation = FlashCondenser.FlashUtilisation
        menumEstimationMethod = FlashCondenser.EstimationMethod
        mdecLiquidflow = New VolumeFlowLiquid(FlashCondenser.LiquidFlow)
        ' Reads the source's SteamFlow property, so a source using the temperature-difference
        ' method hands over its computed flash flow, not its stored steam field.
        mdecSteamFlow = New SteamProduction(FlashCondenser.SteamFlow)
        mdblTemperatureBeforeFlash = New Temperature(FlashCondenser.TemperatureBeforeFlash)
        mboolTwoPhaseFlow = FlashCondenser.TwoPhaseFlow
        mdecCp = New SpecificHeat(FlashCondenser.Cp)
        mdecFlowrate = FlashCondenser.Flowrate
        mdecTin = New Temperature(FlashCondenser.Tin)
        mdecTout = New Temperature(FlashCondenser.Tout)
        mboolUseNTUMethod = FlashCondenser.UseNTUMethod
        mobjNTUCalculator = New NTUCalculator(FlashCondenser.NTUCalculator)

        ' With CopyReferences False the copy keeps no links to a deaerator or flash stream by
        ' name, leaving both names empty.
        If CopyReferences Then
            mstrDeaeratorName = FlashCondenser.DeaeratorName
            mstrFlashStreamName = FlashCondenser.StreamName
        Else
            mstrDeaeratorName = ""
            mstrFlashStreamName = ""
        End If
    End Sub

#End Region

#Region "Public methods"

    Public Overrides Function ToString() As String
        Dim str As String = ""
        str &= "[FlashCondenser]"
        str &= "{Name=" & Name & ", "
        str &= "DeaeratorName=" & mstrDeaeratorName & ", "
        str &= "FlashStreamName=" & mstrFlashStreamName & ", "
        str &= "TwoPhaseFlow=" & mboolTwoPhaseFlow.ToString & ", "
        str &= "PipeTemperature=" & mdblTemperatureBeforeFlash.ToString & ", "
        ' Uses the stored steam field in base units, not the SteamFlow property, so under the
        ' temperature-difference method this shows the stored value rather than the computed one.
        str &= "SteamFlow=" & mdecSteamFlow.Value( SteamProduction.Unit.BaseUnit ).ToString( "N2" ) & ", "
        str &= "LiquidFlow=" & mdecLiquidflow.Value.ToString( "N2" ) & ", "
        str &= "EstimationMethod=" & BoilerRoomStringFunctions.FlashEstimationToString( menumEstimationMethod ) & ", "
        str &= "FlashUtilisation=" & BoilerRoomStringFunctions.FlashUtilisationToString( menumFlashUtilisation ) & ", "
        Return str
    End Function

    Public Function LiquidToFlashFlow() As SteamProduction Implements IFlashCondenser.LiquidToFlashFlow
        ' Properties object is created on first use and then reused by later calls.
        If SteamProp Is Nothing Then
            SteamProp = New AirSteam.SteamProperties
        End If
        ' Flashes the liquid flow, in t/h, from the saturation pressure at the temperature before
        ' the flash down to 1.01325 bar (atmospheric). The FlashSteam part of the result is taken
        ' as t/h of steam.
        If EstimationMethod.Equals( enumEstimationMethod.TemperatureDifference ) Then
            Return New SteamProduction( SteamProp.Flash( mdecLiquidflow.Value( DirectCast(AbstractVolumeFlow.Unit.MetricTonPerHour, AbstractVolumeFlow.Unit) ),
                                       SteamProp.SaturationPressure( mdblTemperatureBeforeFlash.Value( Temperature.Unit.Celsius ) ),
                                       1.01325D ).FlashSteam, SteamEnthalpie(), SteamProduction.Unit.MetricTonPerHour )
        ElseIf EstimationMethod.Equals( enumEstimationMethod.SteamFlowRate ) Then
            ' Returns the stored instance itself, not a new object.
            Return mdecSteamFlow
        Else
            ' Any method other than the two handled yields Decimal.MaxValue with no unit.
            Return New SteamProduction( Decimal.MaxValue, SteamEnthalpie(), Nothing )
        End If
    End Function

    Public Function SteamEnthalpie() As Decimal Implements IFlashCondenser.SteamEnthalpie
        ' Latent heat of steam at 100 °C, saturated vapour enthalpy minus saturated liquid
        ' enthalpy, computed with a fresh properties object on each call.
        Dim SteamProp As New AirSteam.SteamProperties
        Return SteamProp.EnthalpyGasSaturated( 100 ) - SteamProp.EnthalpyLiquidSaturated( 100 )
    End Function

    ''' <summary>
    ''' Hides the input the current method ignores. With SteamFlowRate, Flow is hidden; with
    ''' TemperatureDifference, Steamflowrate is hidden. Every other field, and every other method,
    ''' gives True.
    ''' </summary>
    Public Function IsFieldVisible( ByVal Field As enumFlashCondenser ) As Boolean
        Select Case Field
            Case enumFlashCondenser.Flow
                If menumEstimationMethod = enumEstimationMethod.SteamFlowRate Then
                    Return False
                End If
            Case enumFlashCondenser.Steamflowrate
                If menumEstimationMethod = enumEstimationMethod.TemperatureDifference Then
                    Return False
                End If
        End Select
        Return True
    End Function
#Region "Equality/GetHashCode"
    Public Overrides Function Clone() As Object
        ' Copies with references kept, so the clone keeps the deaerator and flash stream names.
        Return New FlashCondenser( CType( Me, IFlashCondenser ), True )
    End Function

    Public Overrides Function Equals( ByVal other As Object ) As Boolean
        Dim objTest As FlashCondenser
        ' Anything that is not a FlashCondenser, Nothing included, is unequal.
        If TypeOf other IsNot FlashCondenser Then
            Return False
        Else
            objTest = CType( other, FlashCondenser )
        End If
        If Not menumEstimationMethod.Equals( objTest.EstimationMethod ) Then
            Return False
        ElseIf Not menumFlashUtilisation.Equals( objTest.FlashUtilisation ) Then
            Return False
        ElseIf Not mstrDeaeratorName.Equals( objTest.DeaeratorName ) Then
            Return False
        ElseIf Not mstrFlashStreamName.Equals( objTest.FlashStreamName ) Then
            Return False
        ElseIf Not mdecLiquidflow.Equals( objTest.LiquidFlow ) Then
            Return False
        ElseIf Not SteamFlow.Equals( objTest.SteamFlow ) Then
            Return False
        ElseIf Not mdblTemperatureBeforeFlash.Equals( objTest.TemperatureBeforeFlash ) Then
            Return False
        ElseIf Not mboolTwoPhaseFlow.Equals( objTest.TwoPhaseFlow ) Then
            Return False
        ElseIf Not mdecCp.Equals( objTest.Cp ) Then
            Return False
        ElseIf Not mdecTin.Equals( objTest.Tin ) Then
            Return False
        ElseIf Not mdecTout.Equals( objTest.Tout ) Then
            Return False
        ElseIf Not mdecFlowrate.Equals( objTest.Flowrate ) Then
            Return False
        ElseIf Not mboolUseNTUMethod.Equals( objTest.UseNTUMethod ) Then
            Return False
        ElseIf Not mobjNTUCalculator.Equals( objTest.NTUCalculator ) Then
            Return False
        ElseIf Not IsValid.Equals( objTest.IsValid ) Then
            Return False
        End If
        ' Only when every field here matches does the base equipment comparison decide.
        Return MyBase.Equals( objTest )
    End Function
    Public Overrides Function GetHashCode() As Integer
        ' XOR-combines the fields; the deaerator name and IsValid are not mixed in, so objects
        ' differing only there share a hash.
        Dim intHash As Integer = Name.GetHashCode Xor EquipmentType.GetHashCode
        intHash = intHash Xor menumEstimationMethod.GetHashCode
        intHash = intHash Xor menumFlashUtilisation.GetHashCode
        intHash = intHash Xor mstrFlashStreamName.GetHashCode
        intHash = intHash Xor mdecLiquidflow.GetHashCode
        intHash = intHash Xor SteamFlow.GetHashCode
        intHash = intHash Xor mdblTemperatureBeforeFlash.GetHashCode
        ' Addition binds tighter than Xor, so this mixes in 24 when TwoPhaseFlow is True (hash 1 +
        ' 23) and 23 when it is False.
        intHash = intHash Xor mboolTwoPhaseFlow.GetHashCode + 23
        intHash = intHash Xor mdecCp.GetHashCode
        intHash = intHash Xor mdecFlowrate.GetHashCode
        intHash = intHash Xor mdecTin.GetHashCode
        intHash = intHash Xor mdecTout.GetHashCode
        ' Mixing in the calculator only when UseNTUMethod is set still gives equal objects equal
        ' hashes, since Equals also requires UseNTUMethod to match.
        If mboolUseNTUMethod Then
            intHash = intHash Xor mobjNTUCalculator.GetHashCode
        End If
        Return intHash
    End Function
#End Region
#End Region

#Region "ValidateEquipment"
    ''' <summary>
    ''' Pushes one ValidationItem per problem onto the given or a new stack and sets IsValid to
    ''' False on any error. IsValid is reset to True first, so it reflects only this run.
    ''' </summary>
    Public Function ValidateEquipment( ByVal NameSuffix As String,
                                       Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing ) As Stack(Of ValidationItem) _
                                   Implements IFlashCondenser.ValidateEquipment
        If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
        Dim LowerBoundary As AMeasure = Nothing
        Dim UpperBoundary As AMeasure = Nothing
        Dim Units As AMeasure.Unit = Nothing
        IsValid = True
        ' Under SteamFlowRate only the steam flow is checked; the liquid flow and temperature are
        ' checked only under any other method.
        If menumEstimationMethod = enumEstimationMethod.SteamFlowRate Then
            If UnitUtil.IsValidNumber( SteamFlow ) Then
                Dim LowerFlow As New SteamProduction( 0, SteamEnthalpie, SteamProduction.Unit.KiloPerSecond )
                Dim UpperFlow As New SteamProduction( 1000, SteamEnthalpie, SteamProduction.Unit.KiloPerSecond )
                ' The allowed range is 0 to 1000 kg/s. The message converts the bounds into the
                ' value's own unit when its symbol maps back to a unit, else the base unit. For a
                ' flow held in t/h it reads 0 to 3600 t/h, because 1000 kg/s times 3600 s/h is
                ' 3,600,000 kg/h.
                If SteamFlow < LowerFlow Or
                   SteamFlow > UpperFlow Then
                    Units = CType( UnitUtil.SymbolToUnit( SteamFlow.CurrentUnitSymbol, SteamProduction.Unit.BaseUnit ), AMeasure.Unit )
                    If Units Is Nothing Then
                        Units = CType( SteamProduction.Unit.BaseUnit, AMeasure.Unit )
                    End If
                    ErrorStack.Push( New ValidationItem( Name & NameSuffix,
                                                         ResourcesUtil.GetString( STR_FLOW_OUT_OF_RANGE ) &
                                                         UtilModule.FormatNumber( LowerFlow.Value( CType( Units, SteamProduction.Unit ) ), 0, Nothing ) &
                                                         ResourcesUtil.GetString( 994 ) &
                                                         UtilModule.FormatNumber( UpperFlow.Value( CType( Units, SteamProduction.Unit ) ), 0, Nothing ) &
                                                         " " &
                                                         DirectCast( Units, AUnit ).Symbol &
                                                         ").",
                                                         enumSeverity.Errors, 0, BaseEquipmentType.NONE ) )
                    IsValid = False
                End If
            Else
                ' A value that is not a valid number gets a plain invalid message with no range.
                ErrorStack.Push( New ValidationItem( Name & NameSuffix,
                                                     ResourcesUtil.GetString( STR_FLOW_INVALID ),
                                                     enumSeverity.Errors, 0, BaseEquipmentType.NONE ) )
                IsValid = False
            End If
        Else
            If UnitUtil.IsValidNumber( LiquidFlow ) Then
                ' Bounds reuse the liquid's own density, so mass and volume units convert
                ' consistently for the message.
                Dim LowerFlow As New VolumeFlowLiquid( 0, LiquidFlow.Density, DirectCast(AbstractVolumeFlow.Unit.KiloPerSecond, AbstractVolumeFlow.Unit) )
                Dim UpperFlow As New VolumeFlowLiquid( 1000, LiquidFlow.Density, DirectCast(AbstractVolumeFlow.Unit.KiloPerSecond, AbstractVolumeFlow.Unit) )
                If LiquidFlow < LowerFlow Or
                   LiquidFlow > UpperFlow Then
                    Units = CType( UnitUtil.SymbolToUnit( LiquidFlow.CurrentUnitSymbol, VolumeFlowLiquid.Unit.BaseUnit ), AMeasure.Unit )
                    If Units Is Nothing Then
                        Units = CType( VolumeFlowLiquid.Unit.BaseUnit, AMeasure.Unit )
                    End If
                    ErrorStack.Push( New ValidationItem( Name & NameSuffix,
                                                         ResourcesUtil.GetString( STR_FLOW_OUT_OF_RANGE ) &
                                                         UtilModule.FormatNumber( DirectCast( LowerFlow, AbstractVolumeFlow ).Value( CType( Units, AbstractVolumeFlow.Unit ) ), 0, Nothing ) &
                                                         ResourcesUtil.GetString( 994 ) &
                                                         UtilModule.FormatNumber( DirectCast( UpperFlow, AbstractVolumeFlow ).Value( CType( Units, AbstractVolumeFlow.Unit ) ), 0, Nothing ) &
                                                         " " &
                                                         DirectCast( Units, AUnit ).Symbol &
                                                         ").",
                                                         enumSeverity.Errors, 0, BaseEquipmentType.NONE ) )
                    IsValid = False
                End If
            Else
                ErrorStack.Push( New ValidationItem( Name & NameSuffix,
                                                     ResourcesUtil.GetString( STR_FLOW_INVALID ),
                                                     enumSeverity.Errors, 0, BaseEquipmentType.NONE ) )
                IsValid = False
            End If

            ' Allowed range is 0 to 1000 °C, reported in the value's own unit when its symbol
            ' resolves.
            If UnitUtil.IsValidNumber( TemperatureBeforeFlash ) Then
                LowerBoundary = New Temperature( 0, Temperature.Unit.Celsius )
                UpperBoundary = New Temperature( 1000, Temperature.Unit.Celsius )
                If TemperatureBeforeFlash < LowerBoundary Or
                   TemperatureBeforeFlash > UpperBoundary Then
                    Units = CType( UnitUtil.SymbolToUnit( TemperatureBeforeFlash.CurrentUnitSymbol, Temperature.Unit.BaseUnit ), AMeasure.Unit )
                    If Units Is Nothing Then
                        Units = CType( Temperature.Unit.BaseUnit, AMeasure.Unit )
                    End If
                    ErrorStack.Push( New ValidationItem( Name & NameSuffix,
                                                         ResourcesUtil.GetString( STR_LIQUID_TEMP_BEFORE_FLASH_OUT_OF_RANGE ) &
                                                         UtilModule.FormatNumber( LowerBoundary.Value( Units ), 0, Nothing ) &
                                                         ResourcesUtil.GetString( 994 ) &
                                                         UtilModule.FormatNumber( UpperBoundary.Value( Units ), 0, Nothing ) &
                                                         " " &
                                                         DirectCast( Units, AUnit ).Symbol &
                                                         ").",
                                                         enumSeverity.Errors, 1, BaseEquipmentType.NONE ) )
                    IsValid = False
                End If
            Else
                ErrorStack.Push( New ValidationItem( Name & NameSuffix,
                                                     ResourcesUtil.GetString( STR_LIQUID_TEMP_BEFORE_FLASH_INVALID ),
                                                     enumSeverity.Errors, 1, BaseEquipmentType.NONE ) )
                IsValid = False
            End If
        End If
        'Add no error status
        ErrorStack.Push( New ValidationItem( Name & NameSuffix, BaseEquipmentType.NONE ) )
        ' The no-error item is pushed last, so it sits on top of the stack above any errors from
        ' this run.
        Return ErrorStack
    End Function
#End Region

#Region "Calculation of the heat load"
    Public Function CalculateHeatLoad( ) As HeatLoad Implements IFlashCondenser.CalculateHeatLoad
        ' Runs the shared calculation on this instance through its interface.
        Return CalculateHeatLoad( CType( Me, IFlashCondenser ) )
    End Function

    ''' <summary>
    ''' Returns Decimal.MaxValue for Nothing, an invalid temperature or steam flow, or a temperature
    ''' of 100 °C or below. For example, 100 °C exactly gives no load, because the check is strictly
    ''' greater than 100.
    ''' </summary>
    Private Shared Function CalculateHeatLoad( ByVal objFlash As IFlashCondenser ) As HeatLoad
        If objFlash Is Nothing Then
            Return New HeatLoad( Decimal.MaxValue )
        Else
            Dim SteamPro As New AirSteam.SteamProperties
            Dim LiquidTemperatureBeforeFlash As Decimal = objFlash.TemperatureBeforeFlash.Value( Temperature.Unit.Celsius )
            If UtilModule.IsValidNumber( LiquidTemperatureBeforeFlash ) And
               UnitUtil.IsValidNumber( objFlash.SteamFlow ) And
               objFlash.TemperatureBeforeFlash.Value( Temperature.Unit.Celsius ) > 100 Then
                ' The latent heat is taken at 100, the condensing temperature at atmospheric
                ' pressure, as in SteamEnthalpie. The product is taken as kW, so 2 kg/s with a latent-heat difference of
                ' 2000 gives 4000 kW.
                Return New HeatLoad( ( SteamPro.EnthalpyGasSaturated( 100 ) - SteamPro.EnthalpyLiquidSaturated( 100 ) ) * objFlash.SteamFlow.Value( SteamProduction.Unit.KiloPerSecond ), HeatLoad.Unit.KiloWatt )
            Else
                ' Returns the same Decimal.MaxValue result used for a missing condenser.
                Return New HeatLoad( Decimal.MaxValue )
            End If
        End If
    End Function
#End Region

End Class
End Namespace
