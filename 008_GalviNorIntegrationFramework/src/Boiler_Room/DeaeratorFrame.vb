' Holds deaerator results for a base case and a proposed case, and turns a pair of result sets
' into display rows. structDeaeratorActualResults carries six measures: Reset fills each one with
' Decimal.MaxValue, and Equals compares them field by field. structDeaeratorLineNode takes a base
' set, a proposed set and an IUnitManager, and builds four MeasureLineNode rows. Each row shows
' the same field from both sets. The utility-steam and recovered-steam rows are nested under the
' total-steam-used row.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace Boiler_Room
Public Structure structDeaeratorActualResults

    Dim TotalSteamUsed As SteamProduction
    Dim InletTemperature As Temperature
    Dim SteamRecovered As SteamProduction
    Dim DeaeratorUtilitySteam As SteamProduction
    Dim Flow As MassFlow
    Dim SteamToAtmosphere As SteamProduction

    ''' <summary>
    ''' Gives every measure Decimal.MaxValue instead of the default a bare New would leave, so a set
    ''' that was never filled in does not read as zeros.
    ''' </summary>
    Public Shared Function Reset() As structDeaeratorActualResults

        Reset = New structDeaeratorActualResults
        Reset.TotalSteamUsed = New SteamProduction(Decimal.MaxValue)
        Reset.InletTemperature = New Temperature(Decimal.MaxValue)
        Reset.SteamRecovered = New SteamProduction(Decimal.MaxValue)
        Reset.DeaeratorUtilitySteam = New SteamProduction(Decimal.MaxValue)
        Reset.Flow = New MassFlow(Decimal.MaxValue)
        Reset.SteamRecovered = New SteamProduction(Decimal.MaxValue)
        Reset.SteamToAtmosphere = New SteamProduction(Decimal.MaxValue)

    End Function

    ''' <summary>
    ''' Compares the six measures in declaration order and returns False at the first one that
    ''' differs, so True means all six match. Because it is declared Overloads rather than
    ''' Overrides, it is picked only when the argument is typed as structDeaeratorActualResults; a
    ''' call through Object still uses ValueType.Equals.
    ''' </summary>
    Public Overloads Function Equals(ByVal other As structDeaeratorActualResults) As Boolean

        If Not TotalSteamUsed.Equals(other.TotalSteamUsed) Then
            Return False
        ElseIf Not InletTemperature.Equals(other.InletTemperature) Then
            Return False
        ElseIf Not SteamRecovered.Equals(other.SteamRecovered) Then
            Return False
        ElseIf Not DeaeratorUtilitySteam.Equals(other.DeaeratorUtilitySteam) Then
            Return False
        ElseIf Not Flow.Equals(other.Flow) Then
            Return False
        ElseIf Not SteamToAtmosphere.Equals(other.SteamToAtmosphere) Then
            Return False
        End If

        Return True

    End Function

End Structure

Public Structure structDeaeratorLineNode

    ''' <summary>
    ''' Resource keys passed to ResourcesUtil.GetString to get each row's caption.
    ''' </summary>
    Private Const STR_TOTAL_STEAM_USED As Integer = 1504
    Private Const STR_UTILITY_STEAM As Integer = 1505
    Private Const STR_STEAM_RECOVERED As Integer = 1506
    Private Const STR_DEAERATOR_OUTLET_FLOW As Integer = 1507
    Private Const STR_DEAERATOR_INLET_TEMP As Integer = 1508
    Private Const STR_STEAM_TO_ATMOSPHERE As Integer = 1519

    ''' <summary>
    ''' Top-level rows built by the constructor; the row stored in SteamUsed also holds two child
    ''' rows in its Nodes.
    ''' </summary>
    Dim SteamUsed As AbstractLineNode
    Dim OutletFlow As AbstractLineNode
    Dim InletTemperature As AbstractLineNode
    Dim SteamToAtmosphere As AbstractLineNode

    ''' <summary>
    ''' Each row pairs one field from BaseResults with the same field from ProposedResults. It takes
    ''' its display unit from UnitManager for the deaerator at a fixed index and stores that same
    ''' index in Tag; for example, the outlet-flow row uses 6 for both. UnitsList limits the unit
    ''' choices to Grouping(1) of the measure's base unit.
    ''' </summary>
    Public Sub New(ByVal BaseResults As structDeaeratorActualResults, ByVal ProposedResults As structDeaeratorActualResults, _
                   ByVal UnitManager As IUnitManager)

        ' node is declared as AbstractLineNode, so every access to a MeasureLineNode member such
        ' as UnitsList, Tag or Nodes goes through CType.
        Dim node As AbstractLineNode
        Dim un As AMeasure.Unit

        un = UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, 2)
        node = New MeasureLineNode(ResourcesUtil.GetString(STR_TOTAL_STEAM_USED), un, BaseResults.TotalSteamUsed, ProposedResults.TotalSteamUsed, 2, "Steam production")
        CType(node, MeasureLineNode).UnitsList = SteamProduction.Unit.BaseUnit.Grouping(1)
        CType(node, MeasureLineNode).Tag = 2

        un = UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, 3)
        ' The utility-steam and recovered-steam rows are only added as children of the total-steam
        ' row and get no field of their own.
        Dim DeaerationSubNode As MeasureLineNode = New MeasureLineNode(ResourcesUtil.GetString(STR_UTILITY_STEAM), un, BaseResults.DeaeratorUtilitySteam, ProposedResults.DeaeratorUtilitySteam, 2, "Steam production")
        DeaerationSubNode.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(1)
        DeaerationSubNode.Tag = 3
        CType(node, MeasureLineNode).Nodes.Add(DeaerationSubNode)

        un = UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, 4)
        DeaerationSubNode = New MeasureLineNode(ResourcesUtil.GetString(STR_STEAM_RECOVERED), un, BaseResults.SteamRecovered, ProposedResults.SteamRecovered, 2, "Steam production")
        DeaerationSubNode.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(1)
        DeaerationSubNode.Tag = 4
        CType(node, MeasureLineNode).Nodes.Add(DeaerationSubNode)

        SteamUsed = CType(node, MeasureLineNode)

        un = UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, 6)
        node = New MeasureLineNode(ResourcesUtil.GetString(STR_DEAERATOR_OUTLET_FLOW), un, BaseResults.Flow, ProposedResults.Flow, 2, "Mass flow")
        CType(node, MeasureLineNode).UnitsList = MassFlow.Unit.BaseUnit.Grouping(1)
        CType(node, MeasureLineNode).Tag = 6
        OutletFlow = CType(node, MeasureLineNode)

        ' The inlet-temperature row asks for unit index 5 after the outlet-flow row asked for 6,
        ' so the calls follow row order rather than index order.
        un = UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, 5)
        node = New MeasureLineNode(ResourcesUtil.GetString(STR_DEAERATOR_INLET_TEMP), un, BaseResults.InletTemperature, ProposedResults.InletTemperature, 1, "Steam production")
        CType(node, MeasureLineNode).UnitsList = Temperature.Unit.BaseUnit.Grouping(1)
        CType(node, MeasureLineNode).Tag = 5
        InletTemperature = CType(node, MeasureLineNode)

        un = UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, 12)
        node = New MeasureLineNode(ResourcesUtil.GetString(STR_STEAM_TO_ATMOSPHERE), un, BaseResults.SteamToAtmosphere, ProposedResults.SteamToAtmosphere, 1, "Steam production")
        CType(node, MeasureLineNode).UnitsList = SteamProduction.Unit.BaseUnit.Grouping(1)
        CType(node, MeasureLineNode).Tag = 12
        SteamToAtmosphere = CType(node, MeasureLineNode)

    End Sub

End Structure
End Namespace
