' Models a centralized aftercooler as compression equipment. It stores its own inputs: the maximum
' outlet temperature of the cooling medium, the cooling type, the initial cooling temperature, the
' compressed-air temperature after the unit and the name of its cooling system. It exposes
' read-only outputs taken from an attached results object. That results object is excluded from
' XML, equality and hashing, so two units with equal inputs compare equal whatever their results.
' CentralizedAftercoolers is a typed list that deep-copies its items, and a CompressionRoom part
' checks one unit's inputs against temperature bounds and pushes findings onto a stack of
' validation items.
Imports System.Collections.Generic

Imports System
Imports System.Windows
Imports System.Windows.Forms.DataVisualization.Charting

Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework

Namespace Compression

    <Serializable>
    Public Class CentralizedAftercooler : Inherits CompressionEquipment

        ''' <summary>
        ''' Maximum outlet temperature of the cooling medium, exposed as ToutCoolingWaterAir;
        ''' defaults to 45 °C and is rebuilt as a new Temperature object by the copy constructor.
        ''' </summary>
        Private mdblTMaxCoolingWaterAir As New Temperature(45, Temperature.Unit.Celsius)
        ''' <summary>
        ''' This variable represents the cooling type.
        ''' </summary>
        Private menumCoolingType As Parser.enumCoolingType = Parser.enumCoolingType.Water
        ''' <summary>
        ''' Plain Decimals with no unit object; the validation below compares them directly with
        ''' Celsius values, so they are treated as degrees Celsius.
        ''' </summary>
        Private mdblInitialCoolingWaterAirTemp As Decimal = 20
        Private mdblCompressedAirTempAfterCentralizedAftercooler As Decimal = 32

        ''' <summary>
        ''' Kept non-null by this initializer and the CoolingSystemName setter, which lets
        ''' GetHashCode call GetHashCode on it without a null check.
        ''' </summary>
        Private mstrCoolingSystem As String = ""

        ''' <summary>
        ''' Holds computed outputs; stays Nothing until assigned, and the output properties below
        ''' fall back to Decimal.MaxValue while it does.
        ''' </summary>
        Private mobjCentralizedAftercoolerResults As CentralizedAftercoolerResults = Nothing

        Public Property ToutCoolingWaterAir As Temperature
            Get
                Return mdblTMaxCoolingWaterAir
            End Get
            Set
                mdblTMaxCoolingWaterAir = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the CoolingType of the CentralizedAftercooler.
        ''' </summary>
        Public Property CoolingType As Parser.enumCoolingType
            Get
                Return menumCoolingType
            End Get
            Set
                menumCoolingType = Value
            End Set
        End Property

        Public Property InitialCoolingWaterAirTemp As Decimal
            Get
                Return mdblInitialCoolingWaterAirTemp
            End Get
            Set
                mdblInitialCoolingWaterAirTemp = Value
            End Set
        End Property

        Public Property CompressedAirTempAfterCA As Decimal
            Get
                Return mdblCompressedAirTempAfterCentralizedAftercooler
            End Get
            Set
                mdblCompressedAirTempAfterCentralizedAftercooler = Value
            End Set
        End Property

        Public Property CoolingSystemName As String
            Get
                Return mstrCoolingSystem
            End Get
            Set(value As String)
                ' Nothing is stored as an empty string, so Equals and GetHashCode never meet a
                ' null name.
                If value Is Nothing Then value = ""
                mstrCoolingSystem = value
            End Set
        End Property

        <Xml.Serialization.XmlIgnore>
        Public Property CentralizedAftercoolerResults As CentralizedAftercoolerResults
            Get
                Return mobjCentralizedAftercoolerResults
            End Get
            Set(value As CentralizedAftercoolerResults)
                mobjCentralizedAftercoolerResults = value
            End Set
        End Property

        <Xml.Serialization.XmlIgnore>
        Public ReadOnly Property EnergyAvailableInAir As HeatLoad
            Get
                ' With no results attached, a HeatLoad built from Decimal.MaxValue is returned as
                ' a marker instead of Nothing, so callers must test for that value rather than for
                ' Nothing.
                If mobjCentralizedAftercoolerResults IsNot Nothing Then
                    Return mobjCentralizedAftercoolerResults.EnergyAvailableInAir
                End If
                Return New HeatLoad(Decimal.MaxValue)
            End Get
        End Property

        <Xml.Serialization.XmlIgnore>
        Public ReadOnly Property TinCentralizedAftercooler As Temperature
            Get
                ' Same Decimal.MaxValue fallback; ValidateCentralizedAftercooler reads this value
                ' in Celsius to build the upper bound of its window.
                If mobjCentralizedAftercoolerResults IsNot Nothing Then
                    Return mobjCentralizedAftercoolerResults.TinCentralizedAftercooler
                End If
                Return New Temperature(Decimal.MaxValue)
            End Get
        End Property

        <Xml.Serialization.XmlIgnore>
        Public ReadOnly Property ToutCentralizedAftercooler As Temperature
            Get
                If mobjCentralizedAftercoolerResults IsNot Nothing Then
                    Return mobjCentralizedAftercoolerResults.ToutCentralizedAftercooler
                End If
                Return New Temperature(Decimal.MaxValue)
            End Get
        End Property

        <Xml.Serialization.XmlIgnore>
        Public ReadOnly Property CoolingWaterAirFlowRate As MassFlow
            Get
                If mobjCentralizedAftercoolerResults IsNot Nothing Then
                    Return mobjCentralizedAftercoolerResults.CoolingWaterAirFlowRate
                End If
                Return New MassFlow(Decimal.MaxValue)
            End Get
        End Property

        <Xml.Serialization.XmlIgnore>
        Public ReadOnly Property CompressedAirFlowRate As Decimal
            Get
                If mobjCentralizedAftercoolerResults IsNot Nothing Then
                    Return mobjCentralizedAftercoolerResults.CompressedAirFlowRate
                End If
                Return Decimal.MaxValue
            End Get
        End Property

        Public Sub New()
            Me.New("")
            MyBase.EquipmentType = BaseEquipmentType.CENTRALIZEDAFTERCOOLER
        End Sub

        Public Sub New(Name As String)

            MyBase.Name = Name
            MyBase.EquipmentType = BaseEquipmentType.CENTRALIZEDAFTERCOOLER

        End Sub

        ''' <summary>
        ''' Copies every input field. The Temperature is rebuilt as a new object, while the results
        ''' reference is shared with the source. When CopyReferences is False the cooling-system
        ''' name stays an empty string. A Nothing source gives an empty-named aftercooler with
        ''' default inputs.
        ''' </summary>
        Public Sub New(obj As CentralizedAftercooler, Optional CopyReferences As Boolean = True)
            If obj Is Nothing Then
                MyBase.Name = ""
                MyBase.EquipmentType = BaseEquipmentType.CENTRALIZEDAFTERCOOLER
            Else
                MyBase.Name = obj.Name
                MyBase.EquipmentType = obj.EquipmentType
                mdblTMaxCoolingWaterAir = New Temperature(obj.ToutCoolingWaterAir)
                menumCoolingType = obj.CoolingType
                mdblInitialCoolingWaterAirTemp = obj.InitialCoolingWaterAirTemp
                mdblCompressedAirTempAfterCentralizedAftercooler = obj.CompressedAirTempAfterCA
                If CopyReferences Then mstrCoolingSystem = obj.CoolingSystemName
                mobjCentralizedAftercoolerResults = obj.mobjCentralizedAftercoolerResults
            End If
        End Sub

        Public Sub New(Equipment As BaseEquipment)
            ' DirectCast throws InvalidCastException for equipment of any other type; Nothing
            ' passes through and yields the empty-named default.
            Me.New(DirectCast(Equipment, CentralizedAftercooler), True)
        End Sub

        Public Overrides Function Equals(other As Object) As Boolean
            ' TypeOf on Nothing is False, so a Nothing argument already returns here.
            If Not TypeOf (other) Is CentralizedAftercooler Then Return False
            If other Is Nothing Then Return False

            ' Compares the five input fields and then defers to the base class; the results object
            ' plays no part in equality.
            Dim objCentralizedAftercooler As CentralizedAftercooler = CType(other, CentralizedAftercooler)
            If Not Me.mdblTMaxCoolingWaterAir.Equals(objCentralizedAftercooler.ToutCoolingWaterAir) Then Return False
            If Not Object.Equals(Me.menumCoolingType, objCentralizedAftercooler.CoolingType) Then Return False
            If Not Me.mdblInitialCoolingWaterAirTemp.Equals(objCentralizedAftercooler.InitialCoolingWaterAirTemp) Then Return False
            If Not Me.mdblCompressedAirTempAfterCentralizedAftercooler.Equals(objCentralizedAftercooler.CompressedAirTempAfterCA) Then Return False
            If Not Object.Equals(Me.mstrCoolingSystem, objCentralizedAftercooler.CoolingSystemName) Then Return False

            Return MyBase.Equals(objCentralizedAftercooler)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Combines the base hash with the same five fields Equals compares, so equal objects
            ' get equal hashes.
            Dim hash As Integer = MyBase.GetHashCode()
            hash = hash Xor Me.mdblTMaxCoolingWaterAir.GetHashCode
            hash = hash Xor Me.menumCoolingType.GetHashCode
            hash = hash Xor Me.mdblInitialCoolingWaterAirTemp.GetHashCode
            hash = hash Xor Me.mdblCompressedAirTempAfterCentralizedAftercooler.GetHashCode
            hash = hash Xor Me.mstrCoolingSystem.GetHashCode

            Return hash
        End Function

        Public Overrides Function AreInputValid() As Boolean
            ' Only checks that the two Decimal temperatures and the Temperature are valid numbers
            ' as judged by the utility helpers; the cooling-system name and the results are not
            ' looked at.
            If Not Util.UtilModule.AreValidNumbers(Me.mdblInitialCoolingWaterAirTemp, Me.mdblCompressedAirTempAfterCentralizedAftercooler) Then Return False
            If Not UnitUtil.AreValidNumbers(Me.mdblTMaxCoolingWaterAir) Then Return False

            Return True
        End Function

        Public Overrides Function ToString() As String
            Return MyBase.Name
        End Function

        Public Overrides Function Clone() As Object
            ' Copies through the copy constructor with the cooling-system name included; the
            ' results object is shared, not copied.
            Return New CentralizedAftercooler(Me, True)
        End Function

        Public Shared Function IsCentralizedAftercooler(Equipment As BaseEquipment) As Boolean
            If Equipment Is Nothing Then Return False
            If TypeOf (Equipment) Is CentralizedAftercooler Then Return True
            Return False
        End Function
    End Class

    <Serializable>
    Public Class CentralizedAftercoolers : Inherits EquipmentList(Of CentralizedAftercooler)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Builds each item through the copy constructor, so editing the new list's aftercoolers
        ''' leaves the source's inputs untouched. A Nothing source leaves the list empty, and a
        ''' Nothing item becomes an empty-named default aftercooler.
        ''' </summary>
        Public Sub New(CentralizedAftercoolers As CentralizedAftercoolers)
            Me.New()
            If CentralizedAftercoolers Is Nothing Then Return

            For Each objCentralizedAftercooler As CentralizedAftercooler In CentralizedAftercoolers
                Me.Add(New CentralizedAftercooler(objCentralizedAftercooler, True))
            Next
        End Sub

        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer
            ' Starts from the hash of the inner list object itself and XORs in each non-null item.
            ' Two items with equal hashes cancel out, so a list holding two identical aftercoolers
            ' hashes to the inner list's hash alone.
            hash = MyBase.marrList.GetHashCode
            For Each objEquipment As [CentralizedAftercooler] In MyBase.marrList

                If objEquipment IsNot Nothing Then hash = hash Xor objEquipment.GetHashCode

            Next
            Return hash
        End Function

    End Class

    Partial Public Class CompressionRoom : Inherits AEquipmentRoom

        Public Const LOW_LOAD_UNLOAD_PERC_OILINJECTED As Decimal = 55
        Public Const LOW_LOAD_UNLOAD_PERC_CENTRIFUGAL As Decimal = 70

        Private Function ValidateCentralizedAftercooler(ByRef CentralizedAftercooler As CentralizedAftercooler, NameSuffix As String, _
                                                        Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)

            ' A Nothing aftercooler returns a fresh empty stack and ignores any ErrorStack passed
            ' in, so a caller chaining stacks must keep its own reference.
            If CentralizedAftercooler Is Nothing Then Return New Stack(Of ValidationItem)
            ' As the other validations: a call without a stack (the aftercooler's page) gets a new one.
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            ' Reset first and cleared by any failed check below, so IsValid reflects only this
            ' call.
            CentralizedAftercooler.IsValid = True

            ' Both bounds start at Decimal.MaxValue and keep that value when ToutCoolingWaterAir
            ' is not a valid number.
            Dim dblHighestAmbiantTemperatureTmax As Decimal = Decimal.MaxValue
            Dim dblLowestAmbiantTemperatureTmax As Decimal = Decimal.MaxValue
            If UnitUtil.IsValidNumber(CentralizedAftercooler.ToutCoolingWaterAir) Then

                ' The allowed window runs from CoolingTemperature up to the inlet temperature
                ' minus 10 °C. For example, if CoolingTemperature gives 25 and the inlet is 60 °C,
                ' the window is 25 to 50, so 45 passes while 20 or 55 fails. With no results
                ' attached, the inlet value comes from the Decimal.MaxValue fallback.
                dblHighestAmbiantTemperatureTmax = CoolingTemperature(CentralizedAftercooler)
                dblLowestAmbiantTemperatureTmax = CentralizedAftercooler.TinCentralizedAftercooler.Value(Temperature.Unit.Celsius) - 10
                ' High and Low temperature!
                If CentralizedAftercooler.ToutCoolingWaterAir.Value(Temperature.Unit.Celsius) < dblHighestAmbiantTemperatureTmax Or _
                    CentralizedAftercooler.ToutCoolingWaterAir.Value(Temperature.Unit.Celsius) > dblLowestAmbiantTemperatureTmax Then

                    ' The message appends both bounds formatted with one decimal, joined by the
                    ' resource string with id 994.
                    ErrorStack.Push(New ValidationItem(CentralizedAftercooler.Name & " (" & NameSuffix & ")", _
                                                       ResourcesUtil.GetString(STR_TMAX_COOLING_WATER_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION, LanguageSelection.Default) & _
                                                       Util.UtilModule.FormatNumber(dblHighestAmbiantTemperatureTmax, 1, Nothing) & ResourcesUtil.GetString(994, LanguageSelection.Default) & Util.UtilModule.FormatNumber(dblLowestAmbiantTemperatureTmax, 1, Nothing) & ").", _
                                                       enumSeverity.Errors, 1, BaseEquipmentType.NONE))
                    CentralizedAftercooler.IsValid = False
                End If
            Else
                ' An invalid outlet temperature gets its own item, and the bounds are left at
                ' Decimal.MaxValue for the checks that follow.
                ErrorStack.Push(New ValidationItem(CentralizedAftercooler.Name & " (" & NameSuffix & ")", _
                                                   ResourcesUtil.GetString(STR_TMAX_COOLING_WATER_AIR_INVALID, LanguageSelection.Default), _
                                                   enumSeverity.Errors, 1, BaseEquipmentType.NONE))
                CentralizedAftercooler.IsValid = False
            End If

            ' The initial cooling temperature must lie in the same window. When the outlet
            ' temperature was invalid, both bounds are still Decimal.MaxValue, so any initial
            ' value below that meets the second condition and this item is pushed too. VB Or
            ' evaluates both sides.
            If CentralizedAftercooler.InitialCoolingWaterAirTemp > dblLowestAmbiantTemperatureTmax Or _
               CentralizedAftercooler.InitialCoolingWaterAirTemp < dblHighestAmbiantTemperatureTmax Then

                ErrorStack.Push(New ValidationItem(CentralizedAftercooler.Name & " (" & NameSuffix & ")", _
                                                       ResourcesUtil.GetString(STR_INIT_COOLING_WATER_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION, LanguageSelection.Default), _
                                                   enumSeverity.Errors, 2, BaseEquipmentType.NONE))
                CentralizedAftercooler.IsValid = False
            ElseIf CentralizedAftercooler.ToutCoolingWaterAir.Value(Temperature.Unit.Celsius) < CoolingTemperature(CentralizedAftercooler) Then
                ErrorStack.Push(New ValidationItem(CentralizedAftercooler.Name & " (" & NameSuffix & ")", _
                                                       ResourcesUtil.GetString(STR_INIT_COOLING_WATER_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION, LanguageSelection.Default), _
                                                   enumSeverity.Errors, 2, BaseEquipmentType.NONE))
                CentralizedAftercooler.IsValid = False
            End If

            ' The compressed-air temperature after the unit must be within 0 to 5000 and, if so,
            ' not below CoolingTemperature. For example, when CoolingTemperature gives 25, 32
            ' passes and 20 fails the second test.
            If CentralizedAftercooler.CompressedAirTempAfterCA > 5000 Or _
               CentralizedAftercooler.CompressedAirTempAfterCA < 0 Then

                ErrorStack.Push(New ValidationItem(CentralizedAftercooler.Name & " (" & NameSuffix & ")", _
                                                       ResourcesUtil.GetString(STR_COMPRESSED_AIR_TEMP_AFTER_CENTRALIZED_AFTERCOOLER_OUTSIDE_EXPECTED_RANGE_OF_OPERATION, LanguageSelection.Default), _
                                                   enumSeverity.Errors, 3, BaseEquipmentType.NONE))
                CentralizedAftercooler.IsValid = False
            ElseIf CentralizedAftercooler.CompressedAirTempAfterCA < CoolingTemperature(CentralizedAftercooler) Then
                ErrorStack.Push(New ValidationItem(CentralizedAftercooler.Name & " (" & NameSuffix & ")", _
                                                   ResourcesUtil.GetString(STR_COMPRESSED_AIR_TEMP_AFTER_CENTRALIZED_AFTERCOOLER_OUTSIDE_EXPECTED_RANGE_OF_OPERATION, LanguageSelection.Default), _
                                               enumSeverity.Errors, 3, BaseEquipmentType.NONE))
                CentralizedAftercooler.IsValid = False
            End If

            ' Pushed unconditionally after all checks, so it sits on top of the stack and is
            ' popped first even when no error was found.
            ErrorStack.Push(New ValidationItem(CentralizedAftercooler.Name & " (" & NameSuffix & ")", BaseEquipmentType.NONE))

            ' Returns the caller's stack when one was passed, otherwise the one created above.
            Return ErrorStack
        End Function

    End Class
End Namespace
