' Keeps per-field display units for plain streams and heat recovery streams. When a field has no
' unit of its own, it falls back to the main controller's default units. Two sorted lists map
' field codes to a measure whose only role here is to carry a unit symbol, and a Nothing entry
' means "use the default". InitializeUnits seeds both lists, and the getters also seed them lazily
' when they are Nothing. GetUnitFor and SetUnitFor route by equipment type to private helpers, and
' heat recovery requests reuse the plain stream helpers for the shared fields.
#Region " Imports "

Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller

#End Region

Namespace HeatExchange.HeatRecovery
    Public Class HeatRecoveryUnitManager
        Inherits AUnitManager

        ''' <summary>
        ''' Per-field unit choices for plain streams; a Nothing value means the field follows the
        ''' controller default, and only the stored measure's unit symbol is ever read.
        ''' </summary>
        Private marrAStreamFieldsUnit As SerializableSortedList(Of Stream.enumAStream, AMeasure)
        ''' <summary>
        ''' Same scheme for the heat recovery fields, keyed by the heat recovery field codes.
        ''' </summary>
        Private marrHeatRecoveryStreamFieldsUnit As SerializableSortedList(Of Stream.enumHeatRecoveryStream, AMeasure)
#Region " Constructor "

        Public Sub New()
            ' The typed Nothing selects the base constructor that takes a controller, so the
            ' manager starts without one.
            MyBase.New(CType(Nothing, BaseMainController))
        End Sub

        ''' <summary>
        ''' Passes the controller to the base class; the unit lookups below read their defaults from
        ''' mobjMainController.
        ''' </summary>
        Public Sub New(ByRef MainController As BaseMainController)
            MyBase.New(MainController)
        End Sub

#End Region

#Region " Other Properties "

        ''' <summary>
        ''' Replacing the list swaps every stored choice at once; the getters only reseed a list
        ''' when it is Nothing.
        ''' </summary>
        Public Property AStreamFieldsUnit() As SerializableSortedList(Of Stream.enumAStream, AMeasure)
            Get
                Return marrAStreamFieldsUnit
            End Get
            Set(value As SerializableSortedList(Of Stream.enumAStream, AMeasure))
                marrAStreamFieldsUnit = value
            End Set
        End Property

        Public Property AHeatRecoveryStreamFieldsUnit() As SerializableSortedList(Of Stream.enumHeatRecoveryStream, AMeasure)
            Get
                Return marrHeatRecoveryStreamFieldsUnit
            End Get
            Set(value As SerializableSortedList(Of Stream.enumHeatRecoveryStream, AMeasure))
                marrHeatRecoveryStreamFieldsUnit = value
            End Set
        End Property
#End Region

#Region " Other Methods "

        ''' <summary>
        ''' Resets both lists to their seeded keys with every entry Nothing, discarding earlier unit
        ''' choices so all fields follow the defaults.
        ''' </summary>
        Public Overrides Sub InitializeUnits()
            InitializeAStreamFieldsUnit()
            InitializeHeatRecoveryStreamFieldsUnit()
        End Sub

        Private Sub InitializeAStreamFieldsUnit()
            marrAStreamFieldsUnit = New SerializableSortedList(Of Stream.enumAStream, AMeasure)
            ' Every seeded entry starts as Nothing; SteamPressure is not seeded here, which its
            ' getter allows for.
            marrAStreamFieldsUnit.Add(Stream.enumAStream.FinalTemperature, Nothing)
            marrAStreamFieldsUnit.Add(Stream.enumAStream.InitialTemperature, Nothing)
            marrAStreamFieldsUnit.Add(Stream.enumAStream.FlowRate, Nothing)
            marrAStreamFieldsUnit.Add(Stream.enumAStream.Substance, Nothing)
            marrAStreamFieldsUnit.Add(Stream.enumAStream.StreamType, Nothing)
            marrAStreamFieldsUnit.Add(Stream.enumAStream.Cp, Nothing)
        End Sub

        Private Sub InitializeHeatRecoveryStreamFieldsUnit()
            marrHeatRecoveryStreamFieldsUnit = New SerializableSortedList(Of Stream.enumHeatRecoveryStream, AMeasure)
            ' All eight keys start as Nothing, so each heat recovery field begins on the
            ' controller default.
            marrHeatRecoveryStreamFieldsUnit.Add(Stream.enumHeatRecoveryStream.FuelType, Nothing)
            marrHeatRecoveryStreamFieldsUnit.Add(Stream.enumHeatRecoveryStream.UtilityEfficiency, Nothing)
            marrHeatRecoveryStreamFieldsUnit.Add(Stream.enumHeatRecoveryStream.TotalHeatRecovery, Nothing)
            marrHeatRecoveryStreamFieldsUnit.Add(Stream.enumHeatRecoveryStream.HeatRecoveryFromCondensate, Nothing)
            marrHeatRecoveryStreamFieldsUnit.Add(Stream.enumHeatRecoveryStream.HotUtility, Nothing)
            marrHeatRecoveryStreamFieldsUnit.Add(Stream.enumHeatRecoveryStream.HotProutAnnualCost, Nothing)
            marrHeatRecoveryStreamFieldsUnit.Add(Stream.enumHeatRecoveryStream.EnergySources, Nothing)
            marrHeatRecoveryStreamFieldsUnit.Add(Stream.enumHeatRecoveryStream.Exchangers, Nothing)
        End Sub

        ''' <summary>
        ''' Field arrives as a plain integer and is cast to the enum for the requested equipment
        ''' type; heat recovery requests are cast to the plain stream enum so shared fields keep
        ''' their plain stream codes. Unknown equipment types give Nothing.
        ''' </summary>
        Public Overrides Function GetUnitFor(EquipmentType As BaseEquipmentType, Field As Integer) As AUnit
            Select Case EquipmentType
                Case BaseEquipmentType.ASTREAM
                    Return GetUnitForAStream(CType(Field, Stream.enumAStream))
                Case BaseEquipmentType.HEAT_RECOVERY_STREAM
                    Return GetUnitForHeatRecoveryStream(CType(Field, Stream.enumAStream))
                Case Else
                    Return Nothing
            End Select
        End Function

        Private Function GetUnitForAStream(Field As Stream.enumAStream) As AUnit
            ' Lazy seeding lets a lookup work even when InitializeUnits was never called.
            If marrAStreamFieldsUnit Is Nothing Then InitializeAStreamFieldsUnit()
            Select Case Field
                Case Stream.enumAStream.FinalTemperature,
                        Stream.enumAStream.InitialTemperature
                    If marrAStreamFieldsUnit(Field) Is Nothing Then
                        ' With no stored choice, the controller's current default temperature
                        ' symbol is turned into a unit against the temperature base unit, so a
                        ' later change of the default is picked up here.
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    Else
                        ' A stored choice wins; only its unit symbol is used, and its zero value
                        ' is ignored.
                        Return UnitUtil.SymbolToUnit(marrAStreamFieldsUnit(Field).CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    End If
                Case Stream.enumAStream.FlowRate
                    If marrAStreamFieldsUnit(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrAStreamFieldsUnit(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    End If
                Case Stream.enumAStream.Cp
                    If marrAStreamFieldsUnit(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSpecificHeat.CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrAStreamFieldsUnit(Field).CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit)
                    End If
                Case Stream.enumAStream.SteamPressure
                    ' The list is not seeded with this field, so a missing entry also means no unit
                    ' was chosen.
                    If Not marrAStreamFieldsUnit.ContainsKey(Field) OrElse marrAStreamFieldsUnit(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrAStreamFieldsUnit(Field).CurrentUnitSymbol, Pressure.Unit.Baseunit)
                    End If
                ' Substance and StreamType are seeded but have no unit, so they land here and give
                ' Nothing, as does any other code.
                Case Else
                    Return Nothing
            End Select
        End Function

        Private Function GetUnitForHeatRecoveryStream(Field As Stream.enumAStream) As AUnit
            If marrHeatRecoveryStreamFieldsUnit Is Nothing Then InitializeHeatRecoveryStreamFieldsUnit()

            Select Case Field
                Case Stream.enumAStream.FinalTemperature,
                     Stream.enumAStream.InitialTemperature,
                     Stream.enumAStream.FlowRate,
                     Stream.enumAStream.Substance,
                     Stream.enumAStream.StreamType,
                     Stream.enumAStream.Cp,
                     Stream.enumAStream.SteamPressure
                    ' Shared fields reuse the plain stream lookup, so both equipment types report
                    ' the same unit for them.
                    Return GetUnitForAStream(Field)

                ' Codes 101 through 104 are read from the heat recovery list under the same
                ' number, and all four use heat-load units. For example, a field of 103 becomes
                ' heat recovery key 103.
                Case CType(101, Stream.enumAStream) To CType(104, Stream.enumAStream)
                    If marrHeatRecoveryStreamFieldsUnit(CType(Field, Stream.enumHeatRecoveryStream)) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrHeatRecoveryStreamFieldsUnit(CType(Field, Stream.enumHeatRecoveryStream)).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    End If
            End Select
            ' Codes matching neither case above give Nothing.
            Return Nothing
        End Function

        ''' <summary>
        ''' Mirrors GetUnitFor, but the heat recovery branch casts to the heat recovery enum; other
        ''' equipment types are ignored.
        ''' </summary>
        Public Overrides Sub SetUnitFor(EquipmentType As BaseEquipmentType, Field As Integer, Value As AUnit)
            Select Case EquipmentType
                Case BaseEquipmentType.ASTREAM
                    SetUnitForAStream(CType(Field, Stream.enumAStream), Value)
                Case BaseEquipmentType.HEAT_RECOVERY_STREAM
                    SetUnitForHeatRecoveryStream(CType(Field, Stream.enumHeatRecoveryStream), Value)
            End Select
        End Sub

        ''' <summary>
        ''' Writes into the list without seeding it, so InitializeUnits or a getter must have
        ''' created the list first.
        ''' </summary>
        Private Sub SetUnitForAStream(Field As Stream.enumAStream, Value As AUnit)
            Select Case Field
                Case Stream.enumAStream.FinalTemperature,
                     Stream.enumAStream.InitialTemperature
                    ' Choosing the current default stores Nothing rather than the unit, so the
                    ' field keeps tracking the default if it changes later. For example, picking
                    ' the default temperature unit and then changing the default makes this field
                    ' report the new one.
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit).Equals(Value) Then
                        marrAStreamFieldsUnit(Field) = Nothing
                    ElseIf TypeOf (Value) Is Temperature.Unit Then
                        ' The zero-valued measure is only a carrier for the unit. A value of the
                        ' wrong unit type matches neither branch and leaves the previous choice
                        ' unchanged.
                        marrAStreamFieldsUnit(Field) = New Temperature(0D, DirectCast(Value, Temperature.Unit))
                    End If
                Case Stream.enumAStream.FlowRate
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit).Equals(Value) Then
                        marrAStreamFieldsUnit(Field) = Nothing
                    ElseIf TypeOf (Value) Is MassFlow.Unit Then
                        marrAStreamFieldsUnit(Field) = New MassFlow(0D, DirectCast(Value, MassFlow.Unit))
                    End If
                Case Stream.enumAStream.Cp
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSpecificHeat.CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit).Equals(Value) Then
                        marrAStreamFieldsUnit(Field) = Nothing
                    ElseIf TypeOf (Value) Is SpecificHeat.Unit Then
                        marrAStreamFieldsUnit(Field) = New SpecificHeat(0D, DirectCast(Value, SpecificHeat.Unit))
                    End If
                ' SteamPressure is written by key even though it is not seeded, which is why its
                ' getter checks for the key.
                Case Stream.enumAStream.SteamPressure
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit).Equals(Value) Then
                        marrAStreamFieldsUnit(Field) = Nothing
                    ElseIf TypeOf (Value) Is Pressure.Unit Then
                        marrAStreamFieldsUnit(Field) = New Pressure(0D, DirectCast(Value, Pressure.Unit))
                    End If
            End Select
        End Sub

        Private Sub SetUnitForHeatRecoveryStream(Field As Stream.enumHeatRecoveryStream, Value As AUnit)
            ' The field is converted to the plain stream enum so that shared fields match the same
            ' codes the getter uses and reach SetUnitForAStream.
            Select Case CType(Field, Stream.enumAStream)
                Case Stream.enumAStream.FinalTemperature,
                     Stream.enumAStream.InitialTemperature,
                     Stream.enumAStream.FlowRate,
                     Stream.enumAStream.Substance,
                     Stream.enumAStream.StreamType,
                     Stream.enumAStream.Cp,
                     Stream.enumAStream.SteamPressure

                    SetUnitForAStream(CType(Field, Stream.enumAStream), Value)
                Case CType(101, Stream.enumAStream) To CType(104, Stream.enumAStream)
                    ' Codes 101 to 104 follow the same rule as the plain fields: the default
                    ' heat-load unit clears the entry, and any other HeatLoad unit is stored
                    ' inside a zero measure.
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit).Equals(Value) Then
                        marrHeatRecoveryStreamFieldsUnit(Field) = Nothing
                    ElseIf TypeOf (Value) Is HeatLoad.Unit Then
                        marrHeatRecoveryStreamFieldsUnit(Field) = New HeatLoad(0D, DirectCast(Value, HeatLoad.Unit))
                    End If

            End Select
        End Sub

#End Region

    End Class
End Namespace
