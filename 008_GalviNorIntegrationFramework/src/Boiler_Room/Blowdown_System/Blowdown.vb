' Models one boiler-room blowdown: whether it is insulated, its temperature before heat recovery,
' the boiler room that uses it, how flash and liquid energy are recovered, and two BlowdownNTU
' exchangers, one for the flash stream and one for the liquid stream. Each exchanger is named
' after the blowdown plus a localized suffix. Setting Name through this class renames both
' exchangers, and their getters rebuild them on demand if they were set to Nothing. Copying,
' cloning, equality and hashing all walk the same fields. ValidateEquipment checks the temperature
' before heat recovery and reports into a ValidationItem stack that callers can share across
' equipment.
Imports System
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Namespace Boiler_Room.Blowdown_System
    ''' <summary>
    ''' The Blowdowns list also registers this type with XmlInclude, so its elements can be written
    ''' by XmlSerializer.
    ''' </summary>
    <Serializable()>
    <CLSCompliant(True)>
    Public Class Blowdown
        Inherits BaseEquipment
        Implements IBlowdown
        Implements IValidateEquipment

#Region "Members"
        ''' <summary>
        ''' Resource ids passed to ResourcesUtil.GetString to fetch the suffixes that name the
        ''' exchangers. A blowdown named B1 gets children named B1 followed by each localized
        ''' suffix.
        ''' </summary>
        Private Const STR_LIQUID_SUFFIX = 908
        Private Const STR_FLASH_SUFFIX = 909


        ''' <summary>
        ''' Defines if blowdown is insulated
        ''' </summary>
        Private mboolIsInsulated As Boolean

        ''' <summary>
        ''' Defines temperature before Heat recovery 
        ''' </summary>
        Private mdblTemperatureBeforeHeatRecovery As Temperature

        ''' <summary>
        ''' Defines Boilerroom name that uses this blowdown
        ''' </summary>
        Private mstrUsedBy As String

        ''' <summary>
        ''' Defines if liquid energy can be recovered <seealso cref="enumFlashUtilisation">enumFlashUtilisation</seealso>
        ''' </summary>
        Private mboolIsLiquidEnergyRecovered As Boolean

        ''' <inheritdoc />
        Private menumFlashUtilisation As enumFlashUtilisation = enumFlashUtilisation.FlashNotRecovered

        ''' <summary>
        ''' Defines flash energy can be recovered <seealso cref="enumFlashUtilisation">enumFlashUtilisation</seealso>
        ''' </summary>
        Private mobjBlowdownFlash As BlowdownNTU

        ''' <summary>
        ''' Defines liquid blowdown exchanger
        ''' </summary>
        Private mobjBlowdownLiquid As BlowdownNTU

        ''' <summary>
        ''' Temperature before heat recovery Out of range
        ''' </summary>
        Private Const STR_TEMP_BEFORE_HEAT_RECOVERY_OUTSIDE_EXPECT_RANGE = 1001
        ''' <summary>
        ''' Temperature before heat recovery invalid value
        ''' </summary>
        Private Const STR_TEMP_BEFORE_HEAT_RECOVERY_INVALID = 1002
#End Region

#Region "Properties"
        ''' <inheritdoc />
        Public Property IsInsulated() As Boolean Implements IBlowdown.IsInsulated
            Get
                Return mboolIsInsulated
            End Get
            Set
                mboolIsInsulated = Value
            End Set
        End Property

        ''' <inheritdoc />
        Public Property TemperatureBeforeHeatRecovery() As Temperature Implements IBlowdown.TemperatureBeforeHeatRecovery
            Get
                Return mdblTemperatureBeforeHeatRecovery
            End Get
            Set
                ' Stores a new Temperature built from the assigned value instead of keeping the
                ' caller's reference.
                mdblTemperatureBeforeHeatRecovery = New Temperature(Value)
            End Set
        End Property

        ''' <inheritdoc />
        Public Property UsedBy() As String Implements IBlowdown.UsedBy
            Get
                Return mstrUsedBy
            End Get
            Set
                mstrUsedBy = Value
            End Set
        End Property

        ''' <summary>
        ''' The field starts as FlashNotRecovered, but every constructor overwrites it. A blowdown
        ''' built without arguments therefore ends with OtherHeatRecovery, the constructor default.
        ''' </summary>
        Public Property FlashUtilisation() As enumFlashUtilisation Implements IBlowdown.FlashUtilisation
            Get
                Return menumFlashUtilisation
            End Get
            Set
                menumFlashUtilisation = Value
            End Set
        End Property

        ''' <inheritdoc />
        Public Property IsLiquidEnergyRecovered() As Boolean Implements IBlowdown.IsLiquidEnergyRecovered
            Get
                Return mboolIsLiquidEnergyRecovered
            End Get
            Set
                mboolIsLiquidEnergyRecovered = Value
            End Set
        End Property

        ''' <summary>
        ''' Defines flash energy can be recovered <seealso cref="enumFlashUtilisation">enumFlashUtilisation</seealso>
        ''' </summary>
        Public Property BlowdownFlash() As BlowdownNTU Implements IBlowdown.BlowdownFlash
            Get
                ' Rebuilds the flash exchanger when the field is Nothing, for example after the
                ' setter was given Nothing. The new exchanger gets only a name, so its stream name
                ' and NTU values start at BlowdownNTU's defaults.
                If (mobjBlowdownFlash Is Nothing) Then
                    mobjBlowdownFlash = New BlowdownNTU(Name + ResourcesUtil.GetString(STR_FLASH_SUFFIX, LanguageSelection.Default))
                End If
                Return mobjBlowdownFlash
            End Get
            Set
                ' Accepts Nothing; the next read of the getter then builds a fresh exchanger.
                ' ToString reads the field directly, however, so it needs the field to be set.
                mobjBlowdownFlash = Value
            End Set
        End Property

        ''' <summary>
        ''' Defines liquid blowdown exchanger
        ''' </summary>
        Public Property BlowdownLiquid() As BlowdownNTU Implements IBlowdown.BlowdownLiquid
            Get
                ' Same lazy rebuild as the flash exchanger, using the liquid suffix and an empty
                ' stream name.
                If (mobjBlowdownLiquid Is Nothing) Then
                    mobjBlowdownLiquid = New BlowdownNTU(Name + ResourcesUtil.GetString(STR_LIQUID_SUFFIX, LanguageSelection.Default))
                End If
                Return mobjBlowdownLiquid
            End Get
            Set
                mobjBlowdownLiquid = Value
            End Set
        End Property

        ''' <summary>
        ''' This property is declared Overloads, not Overrides, so only assignments made through a
        ''' Blowdown-typed reference reach this setter and rename the exchangers. An assignment
        ''' through a BaseEquipment reference changes only the base name.
        ''' </summary>
        Public Overloads Property Name() As String
            Get
                Return MyBase.Name
            End Get
            Set
                MyBase.Name = value
                ' Reaches the children through their properties, so a missing exchanger is created
                ' first and then renamed. Both names are rebuilt from the new name and the same
                ' resource suffixes the constructor uses.
                BlowdownFlash.Name = Name + ResourcesUtil.GetString(STR_FLASH_SUFFIX, LanguageSelection.Default)
                BlowdownLiquid.Name = Name + ResourcesUtil.GetString(STR_LIQUID_SUFFIX, LanguageSelection.Default)
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Init Blowdown module
        ''' </summary>
        Public Sub New()
            ' Chains to the full constructor with an empty name and all defaults: insulated,
            ' liquid energy recovered, OtherHeatRecovery, and a temperature built from zero.
            Me.New(name:="")
        End Sub

        ''' <summary>
        ''' Init Blowdown module
        ''' </summary>
        ''' <param name="Name">Define Blowdown name</param>
        ''' <param name="Flow">Define Blowdown flow</param>
        ''' <param name="InitialTemperature">Define Blowdown initial temperature</param>
        Public Sub New(ByVal Name As String,
                       Optional ByVal Flow As Decimal = 0,
                       Optional ByVal InitialTemperature As Decimal = 0,
                       Optional ByVal IsInsulated As Boolean = True,
                       Optional ByVal FlashStreamName As String = "",
                       Optional ByVal LiquidStreamName As String = "",
                       Optional ByVal TemperatureBeforeHeatrecovery As Temperature = Nothing,
                       Optional ByVal UsedBy As String = "",
                       Optional ByVal FlashUtilisation As enumFlashUtilisation = enumFlashUtilisation.OtherHeatRecovery,
                       Optional ByVal IsLiquidenergyRecovered As Boolean = True)
            ' Sets the base name directly. The exchangers are only built at the end of this
            ' constructor, from this name.
            MyBase.Name = Name
            Me.EquipmentType = BaseEquipmentType.BLOWDOWN
            ' A new blowdown starts valid; ValidateEquipment recomputes this flag.
            Me.IsValid = True
            mboolIsInsulated = IsInsulated
            ' A missing temperature becomes a Temperature built from zero, so Equals and
            ' ValidateEquipment never meet Nothing here after construction.
            If TemperatureBeforeHeatrecovery Is Nothing Then
                mdblTemperatureBeforeHeatRecovery = New Temperature(decimal.Zero)
            Else
                mdblTemperatureBeforeHeatRecovery = New Temperature(TemperatureBeforeHeatrecovery)
            End If
            mstrUsedBy = UsedBy
            menumFlashUtilisation = FlashUtilisation
            mboolIsLiquidEnergyRecovered = IsLiquidenergyRecovered
            ' Both exchangers are created with their stream names, so a constructed blowdown has
            ' non-Nothing children until a setter replaces them.
            mobjBlowdownFlash = New BlowdownNTU(Me.Name + ResourcesUtil.GetString(STR_FLASH_SUFFIX, LanguageSelection.Default), FlashStreamName)
            mobjBlowdownLiquid = New BlowdownNTU(Me.Name + ResourcesUtil.GetString(STR_LIQUID_SUFFIX, LanguageSelection.Default), LiquidStreamName)
        End Sub

        ''' <summary>
        ''' Init a Blowdown module based on an other blowdown module
        ''' </summary>
        ''' <param name="CopyReferences">Defines if references, like used by name is copied as well</param>
        Public Sub New(ByVal Copie As IBlowdown,
                       Optional ByVal CopyReferences As Boolean = True)
            ' Copie must not be Nothing, because its members are read without a check. The base
            ' part is copied first, then name, type and validity are taken from the source.
            MyBase.New(Copie)
            MyBase.Name = Copie.Name
            Me.EquipmentType = BaseEquipmentType.BLOWDOWN
            Me.IsValid = Copie.IsValid
            mboolIsInsulated = Copie.IsInsulated
            mdblTemperatureBeforeHeatRecovery = New Temperature(Copie.TemperatureBeforeHeatRecovery)
            FlashUtilisation = Copie.FlashUtilisation
            ' Clone on a BlowdownNTU builds a new object through its copy constructor, so clearing
            ' stream names below does not touch the source. Reading the exchangers through Copie's
            ' properties creates them on a Blowdown source where they were Nothing.
            mobjBlowdownFlash = CType(Copie.BlowdownFlash.Clone(), BlowdownNTU)
            mobjBlowdownLiquid = CType(Copie.BlowdownLiquid.Clone(), BlowdownNTU)
            ' With CopyReferences False, the copy is detached from other equipment. For example, a
            ' source used by room R1 with streams S1 and S2 yields a copy with all three names
            ' empty.
            If CopyReferences Then
                mstrUsedBy = Copie.UsedBy
            Else
                mstrUsedBy = ""
                mobjBlowdownFlash.StreamName = ""
                mobjBlowdownLiquid.StreamName = ""
            End If
            mboolIsLiquidEnergyRecovered = Copie.IsLiquidEnergyRecovered
        End Sub
        ''' <summary>
        ''' Returns string data about this element
        ''' </summary>
        Public Overrides Function ToString() As String
            ' Builds a one-line summary. For example, name B1, insulated, streams L1 and F1, and
            ' liquid energy recovered give "[Blowdown]Name:B1 Insulated:True LiquidStreamName:L1
            ' FlashStreamName:F1 IsLiquidEnergyRecovered:True". The exchanger fields are read
            ' directly, so both must be non-Nothing.
            ToString = "[Blowdown]Name:" + MyBase.Name + " Insulated:" + mboolIsInsulated.ToString
            ' The temperature before heat recovery is listed only for an uninsulated blowdown.
            If Not mboolIsInsulated Then ToString += " Temperature Before heat recovery:" + mdblTemperatureBeforeHeatRecovery.ToString
            ToString += " LiquidStreamName:" + mobjBlowdownLiquid.StreamName
            ToString += " FlashStreamName:" + mobjBlowdownFlash.StreamName
            ToString += " IsLiquidEnergyRecovered:" + mboolIsLiquidEnergyRecovered.ToString
            ' The user is appended only when UtilModule.IsNullOrEmptyString rejects mstrUsedBy as
            ' empty.
            If Not UtilModule.IsNullOrEmptyString(mstrUsedBy) Then ToString += " blowdown used by:" + mstrUsedBy
        End Function

        ''' <inheritdoc />
        Public Overrides Function GetHashCode() As Integer
            ' XORs the base hash with each field's hash. mstrUsedBy must not be Nothing here,
            ' while the temperature and the exchangers are skipped when they are Nothing.
            GetHashCode = MyBase.GetHashCode Xor mstrUsedBy.GetHashCode
            GetHashCode = GetHashCode Xor (mboolIsInsulated.GetHashCode + 23) Xor menumFlashUtilisation.GetHashCode
            GetHashCode = GetHashCode Xor (mboolIsLiquidEnergyRecovered.GetHashCode + 23) Xor menumFlashUtilisation.GetHashCode
            If mdblTemperatureBeforeHeatRecovery IsNot Nothing Then GetHashCode = GetHashCode Xor mdblTemperatureBeforeHeatRecovery.GetHashCode
            If mobjBlowdownFlash IsNot Nothing Then GetHashCode = GetHashCode Xor mobjBlowdownFlash.GetHashCode
            If mobjBlowdownLiquid IsNot Nothing Then GetHashCode = GetHashCode Xor mobjBlowdownLiquid.GetHashCode
        End Function

        ''' <inheritdoc />
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim VariableToCompare As Blowdown
            ' Nothing, or any object that is not a Blowdown, compares unequal; an instance of a
            ' subclass passes this check.
            If (TypeOf (obj) IsNot Blowdown) Then
                Return False
            Else
                VariableToCompare = CType(obj, Blowdown)
            End If
            ' Compares field by field, returns at the first difference, and finally lets the base
            ' class compare its own part. The other side is read through its properties, so its
            ' exchangers are created if missing, and its temperature and UsedBy must not be
            ' Nothing.
            If Not VariableToCompare.TemperatureBeforeHeatRecovery.Equals(mdblTemperatureBeforeHeatRecovery) Then Return False
            If Not VariableToCompare.IsInsulated.Equals(mboolIsInsulated) Then Return False
            If Not VariableToCompare.UsedBy.Equals(mstrUsedBy) Then Return False
            If Not VariableToCompare.FlashUtilisation.Equals(menumFlashUtilisation) Then Return False
            If Not VariableToCompare.IsLiquidEnergyRecovered.Equals(mboolIsLiquidEnergyRecovered) Then Return False
            If Not VariableToCompare.BlowdownFlash.Equals(mobjBlowdownFlash) Then Return False
            If Not VariableToCompare.BlowdownLiquid.Equals(mobjBlowdownLiquid) Then Return False
            If Not IsValid.Equals(VariableToCompare.IsValid) Then Return False
            Return MyBase.Equals(obj)
        End Function

        ''' <inheritdoc />
        Public Overrides Function Clone() As Object
            ' Goes through the copy constructor with CopyReferences left True. The clone keeps
            ' UsedBy and both stream names, and its exchangers are separate clones.
            Return New Blowdown(CType(Me, IBlowdown))
        End Function

        ''' <summary>
        ''' Validate if all members contains values in their range 
        ''' </summary>
        Public Function ValidateEquipment(NameSuffix As String, Optional ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IValidateEquipment.ValidateEquipment
            ' A caller may pass an existing stack to collect items from several pieces of
            ' equipment; without one, a new stack is started. IsValid is reset first so that an
            ' earlier failure does not persist.
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            IsValid = True
            Dim dblFluegasTemperatureMin As Decimal = Decimal.MaxValue
            Dim dblFluegasTemperatureMax As Decimal = Decimal.MaxValue
            ' The accepted range is 0 to 1000 read in Celsius, bounds included: 1200 fails while 0
            ' and 1000 pass. The check applies whether or not the blowdown is insulated. The error
            ' text joins resource 1001, the minimum, resource 994 and the maximum, followed by
            ' ").".
            If UnitUtil.IsValidNumber(TemperatureBeforeHeatRecovery) Then
                dblFluegasTemperatureMin = 0
                dblFluegasTemperatureMax = 1000
                If TemperatureBeforeHeatRecovery.Value(Temperature.Unit.Celsius) < dblFluegasTemperatureMin Or TemperatureBeforeHeatRecovery.Value(Temperature.Unit.Celsius) > dblFluegasTemperatureMax Then
                    ErrorStack.Push(New ValidationItem(Name + NameSuffix, ResourcesUtil.GetString(STR_TEMP_BEFORE_HEAT_RECOVERY_OUTSIDE_EXPECT_RANGE, LanguageSelection.Default) + UtilModule.FormatNumber(dblFluegasTemperatureMin, 0, Nothing) + ResourcesUtil.GetString(994, LanguageSelection.Default) + UtilModule.FormatNumber(dblFluegasTemperatureMax, 0, Nothing) + ").", enumSeverity.Errors, 0, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ' A value that UnitUtil.IsValidNumber rejects gets its own error instead of a
                ' range check.
                ErrorStack.Push(New ValidationItem(Name + NameSuffix, ResourcesUtil.GetString(STR_TEMP_BEFORE_HEAT_RECOVERY_INVALID, LanguageSelection.Default), enumSeverity.Errors, 0, BaseEquipmentType.NONE))
                IsValid = False
            End If
            ' This item, built from only the name and BaseEquipmentType.NONE, is pushed on every
            ' call after any errors. It is therefore on top of the returned stack.
            ErrorStack.Push(New ValidationItem(Name + NameSuffix, BaseEquipmentType.NONE))
            Return ErrorStack
        End Function
#End Region
    End Class
End Namespace
