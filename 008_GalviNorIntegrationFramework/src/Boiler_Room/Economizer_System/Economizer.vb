' Models one economizer stage as equipment that can be saved, copied, compared and validated,
' holding its stream link, the next stage downstream, flue-gas inputs, inlet and outlet
' temperatures and an optional NTU calculator. Stages link by name through EconomizerName, and the
' friend RecursiveFlag marks a stage that has already been handled while walking that chain.
' EnergyOfAStage estimates the heat recovered for given stack conditions, adding latent heat from
' humid-air enthalpy only when the target lies at or below the dewpoint. Equals, GetHashCode,
' Clone and the copy constructor all cover the same set of fields, and ValidateEquipment reports a
' FluegasUsed value outside 0 to 100.
Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports AirSteam
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units

Namespace Boiler_Room.Economizer_System

''' <summary>
''' XmlInclude lets XmlSerializer write and read DirectEconomizer objects wherever an Economizer is
''' declared.
''' </summary>
<Serializable()> <CLSCompliant(True)>
<Xml.Serialization.XmlInclude(GetType(DirectEconomizer))>
Public Class Economizer
    Inherits Framework.BaseFramework.BaseEquipment
    Implements IEconomizer

#Region "Constants"
    ''' <summary>
    ''' String resource key for the range message that ValidateEquipment formats with its minimum
    ''' and maximum.
    ''' </summary>
    Private Const STR_PERCENTAGE_BETWEEN As Integer = 1623
#End Region

#Region "Attributes"
    Protected mstrStreamName As String
    Protected menumEconomizerType As enumEconomizerType
    Protected mstrNextEconomizer As String = ""    'The stage the economizer is connected to (the next downstream stage)
    ''' <summary>
    ''' Decimal.MaxValue acts as "no limit" here; the other numeric fields below also start at
    ''' Decimal.MaxValue until a value is assigned.
    ''' </summary>
    Protected mdecStreamMaxTemperature As New Temperature(Decimal.MaxValue)  'If a maximum temperature is specified the Stream will be cut once the maximum temperature is reached in the first economizer
    Protected mboolRecursiveFlag As Boolean = False
    Protected mdecCp As New SpecificHeat(Decimal.MaxValue)
    Protected mdecFlueGasFlowrate As Decimal = Decimal.MaxValue
    Protected mdecTin As New Temperature(Decimal.MaxValue)
    Protected mdecTout As New Temperature(Decimal.MaxValue)
    Protected mboolUseNTUMethod As Boolean = False
    Protected mobjNTUCalculator As New NTUCalculator

    ''' <summary>
    ''' Shared by all instances, so every economizer uses the same air and steam property objects.
    ''' </summary>
    <CLSCompliant(False)> protected shared AirProp As New AirProperties
    <CLSCompliant(False)> protected shared SteamProp As New SteamProperties
#End Region

#Region "Properties"
    Public ReadOnly Property EconomizerType As enumEconomizerType Implements IEconomizer.EconomizerType
        Get
            Return menumEconomizerType
        End Get
    End Property

    Public Property StreamName As String Implements IEconomizer.StreamName
        Get
            Return mstrStreamName
        End Get
        Set(value As String)
            mstrStreamName = value
        End Set
    End Property
    Public Property EconomizerName As String Implements IEconomizer.EconomizerName
        Get
            Return mstrNextEconomizer
        End Get
        Set(value As String)
            mstrNextEconomizer = value
        End Set
    End Property
    Public Property StreamMaxTemperature As Temperature Implements IEconomizer.StreamMaxTemperature
        Get
            Return mdecStreamMaxTemperature
        End Get
        Set(value As Temperature)
            ' The setter stores a new Temperature built from the value, while Cp, Tin and Tout
            ' below store what they are given.
            mdecStreamMaxTemperature = New Temperature(value)
        End Set
    End Property


    'Used to see if we already processed this economizer once
    Friend Property RecursiveFlag As Boolean
        Get
            Return mboolRecursiveFlag
        End Get
        Set(value As Boolean)
            mboolRecursiveFlag = value
        End Set
    End Property

    Public Property Cp As SpecificHeat Implements IEconomizer.Cp
        Get
            Return mdecCp
        End Get
        Set(value As SpecificHeat)
            mdecCp = value
        End Set
    End Property
    Public Property Flowrate As Decimal Implements IEconomizer.Flowrate
        Get
            Return mdecFlueGasFlowrate
        End Get
        Set(value As Decimal)
            mdecFlueGasFlowrate = value
        End Set
    End Property
    Public Property StreamFlowrate As New MassFlow Implements IEconomizer.StreamFlowrate

    Public Property NTUCalculator As NTUCalculator Implements IEconomizer.NTUCalculator
        Get
            Return mobjNTUCalculator
        End Get
        Set(value As NTUCalculator)
            mobjNTUCalculator = value
        End Set
    End Property

    Public Property Tin As Temperature Implements IEconomizer.Tin
        Get
            Return mdecTin
        End Get
        Set(value As Temperature)
            mdecTin = value
        End Set
    End Property
    Public Property Tout As Temperature Implements IEconomizer.Tout
        Get
            Return mdecTout
        End Get
        Set(value As Temperature)
            mdecTout = value
        End Set
    End Property

    Public Property UseNTUMethod() As Boolean Implements IEconomizer.UseNTUMethod
        Get
            Return mboolUseNTUMethod
        End Get
        Set(ByVal Value As Boolean)
            mboolUseNTUMethod = Value
        End Set
    End Property

    Public ReadOnly Property CanCondense As Boolean Implements IEconomizer.CanCondense
        Get
            Return True
        End Get
    End Property
    Public Property FluegasUsed As Decimal = 100 Implements IEconomizer.FluegasUsed

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Chains to the named constructor with an empty name, so the defaults set there apply as well.
    ''' </summary>
    Public Sub New()
        Me.New("")
        menumEconomizerType = enumEconomizerType.IndirectContact
        FluegasUsed = 100
    End Sub

    Public Sub New(ByVal Name As String)
        MyBase.Name = Name
        EquipmentType = BaseEquipmentType.ECONOMIZER
        IsValid = True
        mstrStreamName = ""
        mstrNextEconomizer = ""
        menumEconomizerType = enumEconomizerType.IndirectContact
        mdecStreamMaxTemperature = New Temperature(Decimal.MaxValue)
    End Sub

    ''' <summary>
    ''' Copy constructor; with CopyReferences False the stream name is cleared, so the copy is not
    ''' tied to the source's stream, while the next-stage name keeps its field default of "".
    ''' </summary>
    Public Sub New(ByVal Economizer As IEconomizer, Optional ByVal CopyReferences As Boolean = True)
        MyBase.New(Economizer)
        MyBase.Name = Economizer.Name
        EquipmentType = BaseEquipmentType.ECONOMIZER
        IsValid = Economizer.IsValid
        ' The type is always set to IndirectContact and is not copied from the source.
        menumEconomizerType = enumEconomizerType.IndirectContact
        mdecCp = New SpecificHeat(Economizer.Cp)
        mdecFlueGasFlowrate = Economizer.Flowrate
        mdecTin = New Temperature(Economizer.Tin)
        mdecTout = New Temperature(Economizer.Tout)
        mboolUseNTUMethod = Economizer.UseNTUMethod
        ' The NTU calculator is rebuilt from the source's, so the copy gets its own calculator
        ' object.
        mobjNTUCalculator = New NTUCalculator(Economizer.NTUCalculator)
        If CopyReferences Then
            mstrStreamName = Economizer.StreamName
            mstrNextEconomizer = Economizer.EconomizerName
        Else
            mstrStreamName = ""
        End If
        mdecStreamMaxTemperature = Economizer.StreamMaxTemperature
        FluegasUsed = Economizer.FluegasUsed
    End Sub
#End Region

#Region "Methods"
    'Represents the energy in a SINGLE stage
    Public Function EnergyOfAStage(ByVal TargetTemperature As Decimal, ByVal StackHumidity As Decimal, ByVal Dewpoint As Decimal, ByVal StackFlow As Decimal, ByVal FlueGasTemp As Decimal) As Decimal Implements IEconomizer.EnergyOfAStage

        'Use dewpoint of stack gas as our heat exchanger inlet temperature
        Dim StackGasFlow, energy As Decimal

        ' Turns the humid stack flow into dry gas flow; for example, a flow of 10 at a humidity of
        ' 0.25 gives 10 / 1.25 = 8.
        StackGasFlow = StackFlow / (1 + StackHumidity)

        energy = (AirProp.EnthalpyRelativeHumidity(Dewpoint, 1) - AirProp.EnthalpyRelativeHumidity(TargetTemperature, 1)) * StackGasFlow

        energy = 1.04D * (FlueGasTemp - Dewpoint) * StackFlow

        ' Above the dewpoint only sensible heat counts; for example, FlueGasTemp 150,
        ' TargetTemperature 60, Dewpoint 50 and StackFlow 10 give 1.04 * 90 * 10 = 936. At or
        ' below the dewpoint, sensible heat down to the dewpoint is added to the saturated-air
        ' enthalpy drop times the dry gas flow.
        If TargetTemperature > Dewpoint Then
            energy = 1.04D * (FlueGasTemp - TargetTemperature) * StackFlow
        Else : energy = 1.04D * (FlueGasTemp - Dewpoint) * StackFlow + (AirProp.EnthalpyRelativeHumidity(Dewpoint, 1) - AirProp.EnthalpyRelativeHumidity(TargetTemperature, 1)) * StackGasFlow
            End If


            Return energy
    End Function
    Public Overrides Function ToString() As String Implements IEconomizer.ToString
        Dim mstrData As String
        mstrData = "[Economizer]{Name=" & Name & ", "
        mstrData = mstrData & "EconomizerType=" & menumEconomizerType.ToString & ", "
        mstrData = mstrData & "StreamName=" & StreamName
        mstrData = mstrData & "}"
        Return mstrData
    End Function

    Public Shared Function GenerateStreamName(ByVal Name As String, ByVal Stage As Integer) As String
        Return Name & " Stage " & Stage.ToString
    End Function
    ''' <summary>
    ''' Any object that is not an Economizer, including Nothing, compares unequal; the fields are
    ''' checked one at a time, and the base class compares the rest.
    ''' </summary>
    Public Overrides Function Equals(ByVal other As Object) As Boolean

        Dim CompareTo As Economizer

        If TypeOf other Is Economizer Then
            CompareTo = CType(other, Economizer)
        Else
            Return False
        End If

        If FluegasUsed.Equals(CompareTo.FluegasUsed) = False Then
            Return False
        ElseIf menumEconomizerType.Equals(CompareTo.EconomizerType) = False Then
            Return False
        ElseIf mstrStreamName.Equals(CompareTo.StreamName) = False Then
            Return False
        ElseIf mstrNextEconomizer.Equals(CompareTo.EconomizerName) = False Then
            Return False
        ElseIf mdecStreamMaxTemperature.Equals(CompareTo.StreamMaxTemperature) = False Then
            Return False
        ElseIf mdecCp.Equals(CompareTo.Cp) = False Then
            Return False
        ElseIf mdecFlueGasFlowrate.Equals(CompareTo.Flowrate) = False Then
            Return False
        ElseIf mdecTin.Equals(CompareTo.Tin) = False Then
            Return False
        ElseIf mdecTout.Equals(CompareTo.Tout) = False Then
            Return False
        ElseIf mboolUseNTUMethod.Equals(CompareTo.UseNTUMethod) = False Then
            Return False
        ElseIf mobjNTUCalculator.Equals(CompareTo.NTUCalculator) = False Then
            Return False
        ElseIf Me.IsValid.Equals(CompareTo.IsValid) = False Then
            Return False
        Else
            Return MyBase.Equals(CompareTo)
        End If

    End Function

    ''' <summary>
    ''' XORs the same fields that Equals compares, but the NTU calculator's hash is mixed in only
    ''' when UseNTUMethod is on; equal objects still hash the same.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer

        Dim intHash As Integer

        intHash = Name.GetHashCode Xor EquipmentType.GetHashCode
        intHash = intHash Xor menumEconomizerType.GetHashCode Xor mstrNextEconomizer.GetHashCode Xor mstrStreamName.GetHashCode
        intHash = intHash Xor mdecStreamMaxTemperature.GetHashCode Xor mdecCp.GetHashCode Xor mdecFlueGasFlowrate.GetHashCode Xor mdecTin.GetHashCode
        intHash = intHash Xor mdecTout.GetHashCode Xor FluegasUsed.GetHashCode
        If mboolUseNTUMethod Then intHash = intHash Xor mobjNTUCalculator.GetHashCode

        Return intHash

    End Function
    ''' <summary>
    ''' Copies with references kept, so the clone keeps the same stream and next-stage names.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Return New Economizer(Me, True)
    End Function
    ''' <summary>
    ''' Creates a stack when none is given, so callers can chain stages into one stack; IsValid is
    ''' reset to True and cleared only by a failed check.
    ''' </summary>
    Public Overridable Function ValidateEquipment(ByVal NameSuffix As String, _
                                       Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) _
    As Stack(Of ValidationItem) Implements IEconomizer.ValidateEquipment

        Dim dblMinimumCalues As Decimal
        Dim dblMaximumCalues As Decimal

        If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
        IsValid = True

        dblMinimumCalues = 0
        dblMaximumCalues = 100
        ' The bounds are inclusive, so 0 and 100 both pass; a failure is pushed as a warning with
        ' the bounds formatted without decimals.
        If FluegasUsed < dblMinimumCalues Or _
            FluegasUsed > dblMaximumCalues Then
            ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_PERCENTAGE_BETWEEN, {Util.UtilModule.FormatNumber(dblMinimumCalues, 0, Nothing), Util.UtilModule.FormatNumber(dblMaximumCalues, 0, Nothing)}), enumSeverity.Warning, 2, BaseEquipmentType.ECONOMIZER))
            IsValid = False
        End If
        ' A NONE-type item carrying the stage name is pushed every time, whether or not the check
        ' passed.
        ErrorStack.Push(New ValidationItem(Name & NameSuffix, BaseEquipmentType.NONE))

        Return ErrorStack

    End Function

#End Region

End Class
End Namespace
