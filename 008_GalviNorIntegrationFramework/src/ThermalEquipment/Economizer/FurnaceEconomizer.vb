' Models one furnace economizer stage as equipment. It holds the stage type, the linked stream
' name, the next economizer's name and the values the NTU heat-exchange code reads through
' INTUEquipment: Cp, flow rate, inlet and outlet temperatures, the UseNTUMethod switch and an
' NTUCalculator. EnergyOfAStage uses AirProperties to work out the heat a flue gas gives up when
' cooled to a target temperature, adding a latent term at or below the dew point. The copy
' constructor, Clone, Equals and GetHashCode all walk largely the same fields, so a new field
' needs handling in each of them.
Imports AirSteam
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.ValidationItem
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Units
Imports GalviNor.Util
Imports System.Math

Namespace ThermalEquipment.Economizer

    ''' <summary>
    ''' Marked serializable, so binary serialization includes every field, the property helpers and
    ''' the NTU calculator among them.
    ''' </summary>
    <Serializable()>
    <CLSCompliant(True)> Public Class FurnaceEconomizer

        Inherits BaseEquipment
        Implements IFurnaceEconomizer

        ' -- MEMBERS --
        Private mstrStreamName As String
        Private menumEconomizerType As enumFurnaceEconomizerType = enumFurnaceEconomizerType.DirectContact
        ''' <summary>
        ''' The property helpers are created on demand; the copy constructor leaves them Nothing,
        ''' which is why EnergyOfAStage checks them before use.
        ''' </summary>
        Private AirProp As AirProperties
        Private SteamProp As SteamProperties
        Private mstrNextEconomizer As String = ""

        ''' <summary>
        ''' Starts at -1, as do Cp, Flowrate, Tin and Tout below, until a constructor or setter
        ''' replaces it.
        ''' </summary>
        Private mdecStreamMaxTemperature As Temperature = New Temperature(-1D)
        Private mboolRecursiveFlag As Boolean = False

        Private mdecCp As SpecificHeat = New SpecificHeat(-1D)
        Private mdecFlowrate As Decimal = -1D
        Private mdecTin As Temperature = New Temperature(-1D)
        Private mdecTout As Temperature = New Temperature(-1D)
        Private mboolUseNTUMethod As Boolean = False
        ''' <summary>
        ''' Each instance gets its own calculator; the copy constructor swaps it for a new
        ''' NTUCalculator built from the source's.
        ''' </summary>
        Private mobjNTUCalculator As NTUCalculator = New NTUCalculator

        Public Property EconomizerType() As enumFurnaceEconomizerType Implements IFurnaceEconomizer.EconomizerType
            Get
                Return menumEconomizerType
            End Get
            Set(ByVal value As enumFurnaceEconomizerType)
                menumEconomizerType = value
            End Set
        End Property
        Public Property StreamName() As String Implements IFurnaceEconomizer.StreamName
            Get
                Return mstrStreamName
            End Get
            Set(ByVal value As String)
                mstrStreamName = value
            End Set
        End Property
        Public Property NextEconomizer() As String Implements IFurnaceEconomizer.NextEconomizer
            Get
                Return mstrNextEconomizer
            End Get
            Set(ByVal value As String)
                mstrNextEconomizer = value
            End Set
        End Property
        Public Property StreamMaxTemperature() As Temperature Implements IFurnaceEconomizer.StreamMaxTemperature
            Get
                Return mdecStreamMaxTemperature
            End Get
            Set(ByVal value As Temperature)
                ' Stores a new Temperature built from the value, not the object passed in.
                mdecStreamMaxTemperature = New Temperature(value)
            End Set
        End Property

        Friend Property RecursiveFlag() As Boolean
            Get
                Return mboolRecursiveFlag
            End Get
            Set(ByVal value As Boolean)
                mboolRecursiveFlag = value
            End Set
        End Property

        Public Property Cp() As SpecificHeat Implements INTUEquipment.Cp
            Get
                Return mdecCp
            End Get
            Set(ByVal value As SpecificHeat)
                mdecCp = value
            End Set
        End Property
        Public Property Flowrate() As Decimal Implements IFurnaceEconomizer.Flowrate
            Get
                Return mdecFlowrate
            End Get
            Set(ByVal value As Decimal)
                mdecFlowrate = value
            End Set
        End Property
        Public Property NTUCalculator() As NTUCalculator Implements INTUEquipment.NTUCalculator
            Get
                Return mobjNTUCalculator
            End Get
            Set(ByVal value As NTUCalculator)
                mobjNTUCalculator = value
            End Set
        End Property
        Public Property Tin() As Temperature Implements IFurnaceEconomizer.Tin
            Get
                Return mdecTin
            End Get
            Set(ByVal value As Temperature)
                mdecTin = value
            End Set
        End Property
        Public Property Tout() As Temperature Implements IFurnaceEconomizer.Tout
            Get
                Return mdecTout
            End Get
            Set(ByVal value As Temperature)
                mdecTout = value
            End Set
        End Property
        Public Property UseNTUMethod() As Boolean Implements INTUEquipment.UseNTUMethod
            Get
                Return mboolUseNTUMethod
            End Get
            Set(ByVal value As Boolean)
                mboolUseNTUMethod = value
            End Set
        End Property
        ''' <summary>
        ''' Always True for this equipment, reported through INTUEquipment.
        ''' </summary>
        Public ReadOnly Property CanCondense As Boolean Implements INTUEquipment.CanCondense
            Get
                Return True
            End Get
        End Property

        Public Sub New()
            ' Delegates to the named constructor with an empty name.
            Me.New("")
        End Sub

        Public Sub New(ByVal Name As String)
            MyBase.Name = Name
            EquipmentType = BaseEquipmentType.FURNACEECONOMIZER
            Me.IsValid = True
            mstrStreamName = ""
            mstrNextEconomizer = ""
            menumEconomizerType = enumFurnaceEconomizerType.DirectContact
            mdecStreamMaxTemperature = New Temperature(-1D)

            ' Both helpers are still Nothing at this point, so they are created here.
            If Object.ReferenceEquals(AirProp, Nothing) Then AirProp = New AirProperties
            If Object.ReferenceEquals(SteamProp, Nothing) Then SteamProp = New SteamProperties
        End Sub
        Public Sub New(ByVal Copie As IFurnaceEconomizer, Optional ByVal CopyReferences As Boolean = True)
            ' The base copy runs first; when Copie is Nothing the constructor returns right after
            ' it, leaving every field here at its declared default.
            MyBase.New(CType(Copie, IEquipment))

            If Copie Is Nothing Then Return
            MyBase.Name = Copie.Name
            EquipmentType = BaseEquipmentType.FURNACEECONOMIZER
            Me.IsValid = Copie.IsValid
            menumEconomizerType = Copie.EconomizerType
            ' Cp, Tin, Tout and the NTU calculator are rebuilt as new objects, while Flowrate and
            ' the flags are plain values.
            mdecCp = New SpecificHeat(Copie.Cp)
            mdecFlowrate = Copie.Flowrate
            mdecTin = New Temperature(Copie.Tin)
            mdecTout = New Temperature(Copie.Tout)
            mboolUseNTUMethod = Copie.UseNTUMethod
            mobjNTUCalculator = New NTUCalculator(Copie.NTUCalculator)

            ' When CopyReferences is False, the names are not copied: StreamName stays Nothing
            ' because its field has no initializer, while NextEconomizer keeps its empty initial
            ' value.
            If CopyReferences Then
                mstrStreamName = Copie.StreamName
                mstrNextEconomizer = Copie.NextEconomizer
            End If

            ' Unlike Cp and the temperatures, this takes the source's Temperature as its getter
            ' returns it, without building a new one.
            mdecStreamMaxTemperature = Copie.StreamMaxTemperature
        End Sub

        ''' <summary>
        ''' Above the dew point, only a sensible term is used: the temperature drop times 1.04 times
        ''' StackFlow. At or below it, the sensible drop stops at Dewpoint, and the difference
        ''' between AirProperties.EnthalpyRelativeHumidity at Dewpoint and at TargetTemperature
        ''' (second argument 1), times the dry-air flow, is added.
        ''' </summary>
        Public Function EnergyOfAStage(ByVal TargetTemperature As Decimal, ByVal StackHumidity As Decimal, ByVal Dewpoint As Decimal, ByVal StackFlow As Decimal, ByVal FlueGasTemp As Decimal) As Decimal Implements IFurnaceEconomizer.EnergyOfAStage
            Dim decAbsoluteHumidity As Decimal
            Dim decStackFlowDryAir As Decimal
            Dim decHeatLoadFlueGas As Decimal


            ' The dry-air flow is the stack flow divided by one plus StackHumidity; for example,
            ' 1000 with humidity 0.25 gives 800. This runs before the input check.
            decStackFlowDryAir = StackFlow / (1 + StackHumidity)

            ' Created again here because instances from the copy constructor have no helpers. If
            ' any argument then fails UtilModule.AreValidNumbers, the function returns Nothing,
            ' which is zero for a Decimal.
            If Object.ReferenceEquals(AirProp, Nothing) Then AirProp = New AirProperties
            If Object.ReferenceEquals(SteamProp, Nothing) Then SteamProp = New SteamProperties

            'Calculation to identify how much energy is in the fluegas above dew point
            If Not UtilModule.AreValidNumbers(TargetTemperature, StackHumidity,
                                   Dewpoint, StackFlow, FlueGasTemp) Then Return Nothing

            decAbsoluteHumidity = (AirProp.EnthalpyRelativeHumidity(Dewpoint, 1) - AirProp.EnthalpyRelativeHumidity(TargetTemperature, 1)) * decStackFlowDryAir

            ' Air cooling
            ' Q=c*m_air*dT_air
            decHeatLoadFlueGas = (FlueGasTemp - Dewpoint) * 1.04D * StackFlow

            ' Example with FlueGasTemp 200, Dewpoint 50 and StackFlow 1000: target 100 gives
            ' (200-100)*1.04*1000 = 104000, while target 40 gives (200-50)*1.04*1000 = 156000 plus
            ' the enthalpy difference between 50 and 40 times the dry-air flow.
            If TargetTemperature <= Dewpoint Then
                decHeatLoadFlueGas = ((FlueGasTemp - Dewpoint) * 1.04D * StackFlow) + ((AirProp.EnthalpyRelativeHumidity(Dewpoint, 1) - AirProp.EnthalpyRelativeHumidity(TargetTemperature, 1)) * decStackFlowDryAir)
            Else
                decHeatLoadFlueGas = (FlueGasTemp - TargetTemperature) * 1.04D * StackFlow
            End If

            Return decHeatLoadFlueGas
        End Function

        ''' <summary>
        ''' Only the name, type and stream name go into the text; the thermal values are left out.
        ''' </summary>
        Public Overrides Function ToString() As String Implements IFurnaceEconomizer.ToString
            Dim strOuput As String

            strOuput = "[Economizer]{" &
                "Name=" & Name & ", "

            strOuput &= "EconomizerType=" & menumEconomizerType.ToString & ", "

            strOuput &= "StreamName=" & Me.StreamName

            strOuput &= "}"
            Return strOuput
        End Function

        ''' <summary>
        ''' Joins the given name, " Stage " and Stage formatted by UtilModule.FormatNumber with zero
        ''' decimals.
        ''' </summary>
        Public Shared Function GenerateStreamName(ByVal Name As String, ByVal Stage As Integer) As String
            Return Name & " Stage " & UtilModule.FormatNumber(Stage, 0, Nothing)
        End Function

        ''' <summary>
        ''' Any object that is not a FurnaceEconomizer gives False; otherwise every field below must
        ''' match and the base Equals must also hold.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            Dim manager As FurnaceEconomizer
            If TypeOf other Is FurnaceEconomizer Then
                manager = CType(other, FurnaceEconomizer)
            Else
                Return False
            End If

            If Not Me.menumEconomizerType.Equals(manager.EconomizerType) Then Return False
            If Not Me.mstrStreamName.Equals(manager.StreamName) Then Return False
            If Not Me.mstrNextEconomizer.Equals(manager.NextEconomizer) Then Return False
            If Not mdecStreamMaxTemperature.Equals(manager.StreamMaxTemperature) Then Return False


            If Not mdecCp.Equals(manager.Cp) Then Return False
            If Not mdecFlowrate.Equals(manager.Flowrate) Then Return False
            If Not mdecTin.Equals(manager.Tin) Then Return False
            If Not mdecTout.Equals(manager.Tout) Then Return False
            If Not mboolUseNTUMethod.Equals(manager.UseNTUMethod) Then Return False
            If Not mobjNTUCalculator.Equals(manager.NTUCalculator) Then Return False
            If Not Me.IsValid.Equals(manager.IsValid) Then Return False

            Return MyBase.Equals(manager)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Dim IntHash As Integer
            ' The hash XORs the name and the field hashes; IsValid, which Equals checks, is not
            ' included.
            IntHash = MyBase.Name.GetHashCode Xor menumEconomizerType.GetHashCode() Xor mstrNextEconomizer.GetHashCode() Xor mstrStreamName.GetHashCode()
            IntHash = IntHash Xor mdecStreamMaxTemperature.GetHashCode() Xor mdecCp.GetHashCode() Xor mdecFlowrate.GetHashCode() Xor mdecTin.GetHashCode()
            IntHash = IntHash Xor mdecTout.GetHashCode()

            ' The NTU calculator only affects the hash when UseNTUMethod is True.
            If mboolUseNTUMethod Then IntHash = IntHash Xor mobjNTUCalculator.GetHashCode

            Return IntHash
        End Function

        Public Overrides Function Clone() As Object
            ' Clones through the copy constructor with CopyReferences True, so the stream and
            ' next-economizer names are kept.
            Return New FurnaceEconomizer(Me, True)
        End Function

        ''' <summary>
        ''' Runs no checks of its own: it pushes one ValidationItem named Name plus NameSuffix with
        ''' type NONE, creating the stack when none is passed, and returns the stack.
        ''' </summary>
        Public Function ValidateEquipment(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem) = Nothing) As Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem) Implements IValidateEquipment.ValidateEquipment
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

            ErrorStack.Push(New ValidationItem(Name & NameSuffix, BaseEquipmentType.NONE))

            Return ErrorStack
        End Function

        ''' <summary>
        ''' Returns True only for equipment typed FURNACEECONOMIZER; obj must not be Nothing, since
        ''' its EquipmentType is read directly.
        ''' </summary>
        Public Shared Function IsFilter(ByVal obj As IEquipment) As Boolean
            If obj.EquipmentType = BaseEquipmentType.FURNACEECONOMIZER Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class


End Namespace
