' Models a deaerator whose operating temperature and pressure are two views of one saturation
' state. IsTemperatureSelected decides which backing field is the input, and the other is derived
' on read through CalculatePression or CalculateTemperature, both of which call
' AirSteam.SteamProperties. Each property setter also refreshes the opposite field, so the two
' stay matched in either mode. Vent settings and SpecificValue describe vent flow, and two of the
' estimation methods fix SpecificValue. The copy constructor backs Clone, Equals and GetHashCode
' compare through the public properties, and ValidateEquipment pushes range errors onto a
' caller-supplied stack.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units

Namespace Boiler_Room.Deaerator_System

    ''' <summary>
    ''' Class Deaerator
    ''' </summary>
    <Serializable()> <CLSCompliant(True)> _
    Public Class Deaerator
        Inherits BaseEquipment
        Implements IDeaerator

#Region "DeaeratorInterface"
        ''' <summary>
        ''' Backing field for FeedWaterName. The copy constructor clears it when CopyReferences is
        ''' False, and Equals, GetHashCode and ToString read it directly.
        ''' </summary>
        Private mstrFeedWaterName As String = ""
        ''' <summary>
        ''' Get or set (DeaeratorName)
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property FeedWaterName() As String Implements IDeaerator.FeedWaterName
            Get
                Return mstrFeedWaterName
            End Get
            Set(ByVal value As String)
                mstrFeedWaterName = value
            End Set
        End Property


        ''' <summary>
        ''' Stored temperature, which is the input only while IsTemperatureSelected is True. The
        ''' constructors overwrite this initial value, except when the copy constructor receives
        ''' Nothing.
        ''' </summary>
        Private _Temperature As New Temperature(106, Temperature.Unit.Celsius)
        Public Property Temperature() As Temperature Implements IDeaerator.Temperature
            Get
                ' In pressure mode the stored field is not the input, so the saturation
                ' temperature is recomputed from _Pressure on every read.
                If IsTemperatureSelected Then
                    Return _Temperature
                Else
                    Return CalculateTemperature()
                End If
            End Get
            Set(ByVal value As Temperature)
                ' Stores a new Temperature built from the value, then derives _Pressure from it,
                ' so a later switch of IsTemperatureSelected still finds a matching pressure.
                _Temperature = New Temperature(value)
                _Pressure = CalculatePression()
            End Set
        End Property

        ''' <summary>
        ''' Decides what SpecificValue returns and which vent checks ValidateEquipment runs.
        ''' </summary>
        Public Property VentEstimationMethod As VentFlowEstimation Implements IDeaerator.VentEstimationMethod

        Public Property VentDiametre As DeaeratorOrificeDiametre Implements IDeaerator.VentDiametre
        Public Property VentLength As Length Implements IDeaerator.VentLength
        Public Property OrificeDiametre As DeaeratorOrificeDiametre Implements IDeaerator.OrificeDiametre

        ''' <summary>
        ''' Stored pressure, which is the input only while IsTemperatureSelected is False.
        ''' </summary>
        Private _Pressure As New Pressure(28, Pressure.Unit.KiloPascalG)
        Public Property Pressure() As Pressure Implements IDeaerator.Pressure
            Get
                If IsTemperatureSelected Then Return CalculatePression()
                Return _Pressure
            End Get
            Set(ByVal value As Pressure)
                ' Unlike the Temperature setter, this stores the value as given rather than
                ' building a new one. The temperature is then derived from it, so even in
                ' temperature mode, assigning a pressure moves the stored temperature.
                _Pressure = value
                _Temperature = CalculateTemperature()
            End Set
        End Property

        ''' <summary>
        ''' Selects which of _Temperature and _Pressure is the input. The named constructor sets it
        ''' True, while a Deaerator copied from Nothing keeps the Boolean default False.
        ''' </summary>
        Public Property IsTemperatureSelected As Boolean Implements IDeaerator.IsTemperatureSelected

        Private _SpecificValue As Decimal = 0
        ''' <summary>
        ''' Resource identifiers passed to ResourcesUtil.GetString for the two temperature messages
        ''' in ValidateEquipment.
        ''' </summary>
        Private Const STR_DEAERATOR_TEMP_OUT_OF_RANGE As Integer = 1112
        Private Const STR_DEAERATOR_TEMP_INVALID As Integer = 1113

        Public Property SpecificValue() As Decimal Implements IDeaerator.SpecificValue
            Get
                Dim ldecSpecificValue As Decimal
                ' HalfKilo and TwoKilo fix the value at 0.5 and 2 whatever _SpecificValue holds.
                ' Any other method returns the stored value, so a value set while HalfKilo is
                ' active only appears after the method changes.
                If VentEstimationMethod = VentFlowEstimation.HalfKilo Then
                    ldecSpecificValue = 0.5D
                ElseIf VentEstimationMethod = VentFlowEstimation.TwoKilo Then
                    ldecSpecificValue = 2
                Else
                    ldecSpecificValue = _SpecificValue
                End If

                Return ldecSpecificValue
            End Get
            Set(ByVal value As Decimal)
                ' Always stores, even when the current method makes the getter ignore the field.
                _SpecificValue = value
            End Set
        End Property

#End Region

#Region "Constructor"

        ''' <summary>
        ''' Chains to the named constructor with an empty name, so both start from the same
        ''' defaults.
        ''' </summary>
        Public Sub New()
            Me.New("")
        End Sub

        ''' <summary>
        ''' Marks the equipment valid and replaces every field initializer with the default state:
        ''' temperature mode, vent estimation None and an 8 m vent length.
        ''' </summary>
        Public Sub New(ByVal Name As String)
            MyBase.Name = Name
            EquipmentType = BaseEquipmentType.DEAERATOR
            IsValid = True

            mstrFeedWaterName = ""
            ' No unit is given here, so the Temperature constructor's default unit applies, unlike
            ' the Celsius field initializer.
            _Temperature = New Temperature(106)
            _Pressure = New Pressure(1.25043678700117D, Pressure.Unit.barG)
            VentEstimationMethod = VentFlowEstimation.None
            VentDiametre = DeaeratorOrificeDiametre.Un
            VentLength = New Length(8, Length.Unit.Metre)
            OrificeDiametre = DeaeratorOrificeDiametre.TroisQuart
            SpecificValue = 0
            ' The assignments above write backing fields or plain auto-properties, so none of them
            ' triggers a recalculation.
            IsTemperatureSelected = True

        End Sub

        ''' <summary>
        ''' Builds a copy of another IDeaerator after the base constructor has received the source.
        ''' CopyReferences decides whether the feed water link is kept.
        ''' </summary>
        Public Sub New(Deaerator As IDeaerator, Optional ByVal CopyReferences As Boolean = True)
            MyBase.New(Deaerator)
            EquipmentType = BaseEquipmentType.DEAERATOR

            ' With no source, the new object keeps the field initializers and
            ' IsTemperatureSelected False, so it starts in pressure mode.
            If Deaerator Is Nothing Then Return
            IsTemperatureSelected = Deaerator.IsTemperatureSelected
            ' Both branches copy the same values. Each read goes through the source's getters, so
            ' whichever field the source derives arrives already recomputed, and writing the
            ' fields directly avoids the setters' recalculation.
            If Deaerator.IsTemperatureSelected Then
                _Temperature = DirectCast(Deaerator.Temperature.Clone, Temperature)
                _Pressure = DirectCast(Deaerator.Pressure.Clone, Pressure)
            Else
                _Pressure = DirectCast(Deaerator.Pressure.Clone, Pressure)
                _Temperature = DirectCast(Deaerator.Temperature.Clone, Temperature)
            End If

            If CopyReferences Then
                mstrFeedWaterName = Deaerator.FeedWaterName
            Else
                mstrFeedWaterName = ""
            End If
            VentEstimationMethod = Deaerator.VentEstimationMethod
            VentDiametre = Deaerator.VentDiametre
            VentLength = DirectCast(Deaerator.VentLength.Clone, Length)
            OrificeDiametre = Deaerator.OrificeDiametre
            ' This reads through the getter, so a source using HalfKilo stores 0.5 into
            ' _SpecificValue here instead of its own stored value.
            SpecificValue = Deaerator.SpecificValue

        End Sub

#End Region

        ''' <summary>
        ''' Reads the backing fields rather than the properties, so the text can differ from what
        ''' the Temperature and Pressure properties return. Each number is formatted N3, with three
        ''' decimals.
        ''' </summary>
        Public Overrides Function ToString() As String Implements IDeaerator.ToString
            Dim lstrResult As String
            lstrResult = "[Deaerator]{Name=" & Name & ", "
            lstrResult &= "Temperature=" & _Temperature.Value.ToString("N3") & ", "
            lstrResult &= "Pressure=" & _Pressure.Value.ToString("N3") & ", "
            lstrResult &= "FeedWaterName=" & mstrFeedWaterName & " }"
            Return lstrResult
        End Function
        ''' <summary>
        ''' Returns a fixed 2257 regardless of temperature or pressure.
        ''' </summary>
        Public Function SteamEnthalpie() As Decimal Implements IDeaerator.SteamEnthalpie
            Return 2257.0#
        End Function

        ''' <summary>
        ''' Calculates the steam pressure at a given temperature. Output in kPa gauge.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CalculatePression() As Pressure Implements IDeaerator.CalculatePression
            ' Example: if SaturationPressure returned 2.5 for the stored temperature, then 2.5 ×
            ' 100 = 250, and 250 − 101.325 = 148.675, which is stored as 148.68 kPaG after
            ' rounding to two decimals.
            Dim lobjSteamProperties As New AirSteam.SteamProperties
            Dim lPressure As Pressure
            ' An unusable temperature, or any exception from the steam property call, yields a
            ' pressure of Decimal.MaxValue instead of throwing.
            If UnitUtil.IsValidNumber(_Temperature) Then
                Try
                    Dim lTemp As Decimal = (lobjSteamProperties.SaturationPressure(_Temperature.Value(Temperature.Unit.Celsius)) * 100) - 101.325D
                    lPressure = New Pressure(Math.Round(lTemp, 2), Pressure.Unit.KiloPascalG)
                Catch ex As Exception
                    lPressure = New Pressure(Decimal.MaxValue)
                End Try
            Else
                lPressure = New Pressure(Decimal.MaxValue)
            End If

            Return lPressure
        End Function

        ''' <summary>
        ''' Calculates the temperature at a given steam pressure. Pressure in bar
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CalculateTemperature() As Temperature Implements IDeaerator.CalculateTemperature
            ' Converts _Pressure to bar before the lookup and rounds the result to two decimals.
            ' An unusable pressure leaves Decimal.MaxValue as the temperature. There is no Try
            ' here, so an exception from SaturationTemperature reaches the caller.
            Dim lobjSteamProperties As New AirSteam.SteamProperties
            Dim lTemperature As Temperature
            Dim ltempVal As Decimal = Decimal.MaxValue
            If UnitUtil.IsValidNumber(_Pressure) Then
                ltempVal = Math.Round(lobjSteamProperties.SaturationTemperature(_Pressure.Value(Pressure.Unit.bar)), 2)
            End If
            lTemperature = New Temperature(ltempVal, Temperature.Unit.Celsius)
            Return lTemperature
        End Function

        ''' <summary>
        ''' Compares through the public properties, so temperature and pressure are compared as each
        ''' object currently reports them. IsValid is part of equality, and the base comparison runs
        ''' only after every local member matches.
        ''' </summary>
        Public Overrides Function Equals(other As Object) As Boolean

            Dim NewDeae As Deaerator
            If TypeOf other Is Deaerator Then
                NewDeae = DirectCast(other, Deaerator)
            Else
                Return False
            End If
            If Not mstrFeedWaterName.Equals(NewDeae.FeedWaterName) Then Return False
            If Not IsTemperatureSelected.Equals(NewDeae.IsTemperatureSelected) Then Return False
            If Not Temperature.Equals(NewDeae.Temperature) Then Return False
            If Not Pressure.Equals(NewDeae.Pressure) Then Return False
            If Not VentEstimationMethod.Equals(NewDeae.VentEstimationMethod) Then Return False
            If Not VentDiametre.Equals(NewDeae.VentDiametre) Then Return False
            If Not VentLength.Equals(NewDeae.VentLength) Then Return False
            If Not OrificeDiametre.Equals(NewDeae.OrificeDiametre) Then Return False
            If Not SpecificValue.Equals(NewDeae.SpecificValue) Then Return False
            If Not IsValid.Equals(NewDeae.IsValid) Then Return False

            Return MyBase.Equals(NewDeae)

        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Combines members with Xor. In VB, + binds tighter than Xor, so the Boolean hash is
            ' offset by 23 before it is combined. Name and EquipmentType are included here, while
            ' Equals leaves them to the base comparison.
            Dim ldecHashcode As Integer = Me.SpecificValue.GetHashCode()
            ldecHashcode = ldecHashcode Xor Name.GetHashCode Xor EquipmentType.GetHashCode
            ldecHashcode = ldecHashcode Xor IsTemperatureSelected.GetHashCode + 23
            ldecHashcode = ldecHashcode Xor mstrFeedWaterName.GetHashCode
            ldecHashcode = ldecHashcode Xor Me.Temperature.GetHashCode
            ldecHashcode = ldecHashcode Xor Me.Pressure.GetHashCode
            ldecHashcode = ldecHashcode Xor VentEstimationMethod.GetHashCode
            ldecHashcode = ldecHashcode Xor VentDiametre.GetHashCode
            ldecHashcode = ldecHashcode Xor OrificeDiametre.GetHashCode
            ldecHashcode = ldecHashcode Xor VentLength.GetHashCode

            Return ldecHashcode

        End Function
        ''' <summary>
        ''' Delegates to the copy constructor with CopyReferences at its default True, so the clone
        ''' keeps the feed water name.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New Deaerator(Me)
        End Function
        Public Function ValidateEquipment(NameSuffix As String, Optional ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IValidateEquipment.ValidateEquipment
            ' A caller can pass one stack to collect results from several pieces of equipment;
            ' otherwise a new stack is created.
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            Dim lobjMinValue As AMeasure = Nothing
            Dim lobjMaxValue As AMeasure = Nothing
            Dim lUnit As AMeasure.Unit = Nothing
            ' Validation starts from valid and each failing check clears the flag, so an earlier
            ' result never carries over.
            IsValid = True
            If Util.IsValidNumber(Temperature.Value) Then
                lobjMinValue = New Temperature(0, Temperature.Unit.Celsius)
                lobjMaxValue = New Temperature(1000, Temperature.Unit.Celsius)
                ' Only values strictly outside the bounds fail, so 0 °C and 1000 °C themselves
                ' pass.
                If Temperature < lobjMinValue Or Temperature > lobjMaxValue Then
                    ' The message states the limits in the unit the temperature currently
                    ' displays, falling back to the base unit when the symbol is not recognised.
                    lUnit = UnitUtil.SymbolToUnit(Temperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If lUnit Is Nothing Then lUnit = Temperature.Unit.BaseUnit
                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, LanguageResources.ResourcesUtil.GetString(STR_DEAERATOR_TEMP_OUT_OF_RANGE) & _
                                                       Util.FormatNumber(lobjMinValue.Value(lUnit)) & _
                                                       LanguageResources.ResourcesUtil.GetString(994) & _
                                                       Util.FormatNumber(lobjMaxValue.Value(lUnit)) & " " & lUnit.Symbol & ").", _
                                                       enumSeverity.Errors, 0, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(Name & NameSuffix, LanguageResources.ResourcesUtil.GetString(STR_DEAERATOR_TEMP_INVALID), _
                                                   enumSeverity.Errors, 0, BaseEquipmentType.NONE))
                IsValid = False
            End If
            ' Vent Orifice <Vent pipe , Errors, 9
            If VentEstimationMethod = VentFlowEstimation.Orifice Then
                ' Compares the two enum members by their underlying values.
                If OrificeDiametre > VentDiametre Then
                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, LanguageResources.ResourcesUtil.GetString("Vent orifice plus grand que Vent pipe"), _
                                                       enumSeverity.Errors, 9, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            End If
            ' Vent Length 0 < MIN < MAX <100, Errors, 8
            If VentEstimationMethod = VentFlowEstimation.Orifice Or VentEstimationMethod = VentFlowEstimation.Open Then
                If UnitUtil.IsValidNumber(VentLength) Then
                    lobjMinValue = New Length(0, Length.Unit.Metre)
                    lobjMaxValue = New Length(100, Length.Unit.Metre)
                    If VentLength < lobjMinValue Or VentLength > lobjMaxValue Then
                        lUnit = UnitUtil.SymbolToUnit(VentLength.CurrentUnitSymbol, Length.Unit.BaseUnit)
                        If lUnit Is Nothing Then lUnit = Length.Unit.BaseUnit
                        ErrorStack.Push(New ValidationItem(Name & NameSuffix, _
                                                           LanguageResources.ResourcesUtil.GetString("Vent length must be between {0} and {1}{2}", _
                                                                         Util.FormatNumber(lobjMinValue.Value(lUnit)), Util.FormatNumber(lobjMaxValue.Value(lUnit)), lUnit.Symbol), _
                                                           enumSeverity.Errors, 8, BaseEquipmentType.NONE))
                        IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, LanguageResources.ResourcesUtil.GetString("Vent length is invalid"), _
                                                       enumSeverity.Errors, 8, BaseEquipmentType.NONE))
                    IsValid = False

                End If
            End If

            ' Pushed after every check, whether or not errors were found, so this name-only item
            ' always sits on top of the returned stack.
            ErrorStack.Push(New ValidationItem(Name & NameSuffix, BaseEquipmentType.NONE))
            Return ErrorStack
        End Function

    End Class

End Namespace
