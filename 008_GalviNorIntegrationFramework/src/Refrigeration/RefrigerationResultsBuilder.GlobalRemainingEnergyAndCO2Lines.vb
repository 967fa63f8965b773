' Builds two comparison trees for the refrigeration results summary, each setting a base model
' against a proposed model: remaining recoverable heat (superheat plus oil), and CO2 emissions
' from electricity. Each function first creates a root MeasureLineNode holding room-level totals.
' It then walks the base model's equipment, adding a row per relevant item and filling its
' proposed value from the proposed item with the same name. A last pass over the proposed model
' adds rows for items whose names are absent from the base. Where one side has no value,
' Decimal.MaxValue is written as the missing marker, and both functions take their display unit
' from the shared mobjUnitManager.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Linq
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports RF = GalviNor.Integration.Framework.Refrigeration
Imports RU = GalviNor.Units
Imports LR = GalviNor.Integration.LanguageResources.ResourcesUtil
Namespace Refrigeration
    Partial Public Class RefrigerationResultsBuilder
        Inherits AResultsBuilder

#Region "Private Methods"

        ''' <summary>
        ''' Returns a three-level tree: a "Heat load" total, then Superheat and Oil subtotals, then
        ''' one row per equipment item. Superheat rows come from compressors then desuperheaters,
        ''' and Oil rows from compressors then oil coolers. Within each type, base items come first
        ''' in base order, followed by proposed-only items. For example, base {C1, C2} and proposed
        ''' {C2, C3} give C1 (proposed marker), C2 (both values), C3 (base marker).
        ''' </summary>
        Private Function BuildGlobal_RemainingEnergyAvailable(ByRef ModelBase As RefrigerationModel, ByRef ModelProposed As RefrigerationModel) As AbstractLineNode
            ' Every row in this tree shares this display unit and the unit choice list below, so
            ' all rows are switched and compared in the same unit.
            Dim Unit As RU.HeatLoad.Unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 7), RU.HeatLoad.Unit)
            Dim UnitList As List(Of RU.AUnit) = CType(RU.UnitUtil.GetUnitsList(RU.HeatLoad.Unit.BaseUnit, 2), List(Of RU.AUnit))
            Dim LineNodeMainParent, LineNodeSecondaryParent As MeasureLineNode

            ' Room totals are computed once per model and reused both for the grand total and for
            ' the Superheat and Oil subtotal rows.
            Dim TotalSuperheatBase As RU.HeatLoad = CType(ModelBase.Room, RefrigerationRoom).RemainingEnergySuperheat()
            Dim TotalSuperheatproposed As RU.HeatLoad = CType(ModelProposed.Room, RefrigerationRoom).RemainingEnergySuperheat()
            Dim TotalOilBase As RU.HeatLoad = CType(ModelBase.Room, RefrigerationRoom).RemainingEnergyOil()
            Dim TotalOilProposed As RU.HeatLoad = CType(ModelProposed.Room, RefrigerationRoom).RemainingEnergyOil()
            Dim RemainingEnergyAvailableBase, RemainingEnergyAvailableProposed As RU.HeatLoad

            'Total
            If RU.UnitUtil.IsValidNumber(TotalSuperheatBase) And RU.UnitUtil.IsValidNumber(TotalOilBase) Then
                RemainingEnergyAvailableBase = TotalSuperheatBase.Add(TotalOilBase)
            Else
                RemainingEnergyAvailableBase = New RU.HeatLoad(Decimal.MaxValue)
            End If
            If RU.UnitUtil.IsValidNumber(TotalSuperheatproposed) And RU.UnitUtil.IsValidNumber(TotalOilProposed) Then
                RemainingEnergyAvailableProposed = TotalSuperheatproposed.Add(TotalOilProposed)
            Else
                RemainingEnergyAvailableProposed = New RU.HeatLoad(Decimal.MaxValue)
            End If


            'Heat load
            LineNodeMainParent = New MeasureLineNode("Heat load")
            LineNodeMainParent.Topic = LR.GetString(LanguageResources.ResourcesString.Heat_load, LanguageResources.LanguageSelection.Default)
            ' The total is converted with Value(Unit) and rebuilt in the display unit, so the
            ' row's stored quantity already matches its Unit property.
            LineNodeMainParent.Base = New RU.HeatLoad(RemainingEnergyAvailableBase.Value(Unit), Unit)
            LineNodeMainParent.BaseLinked = False
            LineNodeMainParent.Proposed = New RU.HeatLoad(RemainingEnergyAvailableProposed.Value(Unit), Unit)
            LineNodeMainParent.ProposedLinked = False
            LineNodeMainParent.DifferenceVisible = True
            LineNodeMainParent.UnitsList = UnitList
            LineNodeMainParent.DecimalPrecision = 1
            LineNodeMainParent.Unit = Unit

            '--------------------------Superheat
            LineNodeSecondaryParent = New MeasureLineNode("Heat load")
            LineNodeMainParent.Nodes.Add(LineNodeSecondaryParent)
            LineNodeSecondaryParent.Topic = LR.GetString(LanguageResources.ResourcesString.Superheat, LanguageResources.LanguageSelection.Default)
            ' The subtotals take the room values directly, without the IsValidNumber check applied
            ' to the grand total.
            LineNodeSecondaryParent.Base = New RU.HeatLoad(TotalSuperheatBase.Value(Unit), Unit)
            LineNodeSecondaryParent.BaseLinked = False
            LineNodeSecondaryParent.Proposed = New RU.HeatLoad(TotalSuperheatproposed.Value(Unit), Unit)
            LineNodeSecondaryParent.ProposedLinked = False
            LineNodeSecondaryParent.DifferenceVisible = True
            LineNodeSecondaryParent.UnitsList = UnitList
            LineNodeSecondaryParent.DecimalPrecision = 1
            LineNodeSecondaryParent.Unit = Unit

            'Existing Base Equipemnts
            For Each BaseEquipment As BaseEquipment In ModelBase.Equipments
                If TypeOf BaseEquipment Is Compressor Then
                    Dim BaseCompressor As Compressor = CType(BaseEquipment, Compressor)
                    Dim LineNodeTertiaryParent As MeasureLineNode
                    Dim Found As Boolean

                    'Heat Load
                    LineNodeTertiaryParent = New MeasureLineNode("Heat load")
                    LineNodeSecondaryParent.Nodes.Add(LineNodeTertiaryParent)
                    LineNodeTertiaryParent.Topic = BaseCompressor.Name
                    LineNodeTertiaryParent.TopicLinked = True
                    ' Per-equipment rows are built from the raw value without a unit argument,
                    ' unlike the room-level rows, which are converted to Unit first.
                    LineNodeTertiaryParent.Base = New RU.HeatLoad(BaseCompressor.RemainingEnergySuperheat)

                    LineNodeTertiaryParent.BaseLinked = False
                    LineNodeTertiaryParent.UnitsList = UnitList
                    LineNodeTertiaryParent.DecimalPrecision = 1
                    LineNodeTertiaryParent.Unit = Unit

                    ' In VB a Dim without initializer inside a loop body keeps its value between
                    ' iterations, so Found must be cleared here. Otherwise a match on an earlier
                    ' compressor would skip the marker for a later unmatched one.
                    Found = False
                    ' Equipment is matched across the models by name. If that name belongs to
                    ' something other than a compressor in the proposed model, the row keeps
                    ' the missing marker set below.
                    If ModelProposed.Equipments.Contains(BaseCompressor.Name) AndAlso TypeOf ModelProposed.Equipments.Find(BaseCompressor.Name) Is Compressor Then 'dans le model proposes
                        ' Find is called a second time to fetch the item that has just passed the
                        ' type test.
                        Dim PropCompressor As Compressor = CType(ModelProposed.Equipments.Find(BaseCompressor.Name), Compressor)
                        LineNodeTertiaryParent.Proposed = New RU.HeatLoad(PropCompressor.RemainingEnergySuperheat)
                        LineNodeTertiaryParent.ProposedLinked = False
                        LineNodeTertiaryParent.DifferenceVisible = True
                        Found = True
                    End If
                    ' Found stays False both when the name is absent and when it names a different
                    ' equipment type, so both cases get the marker.
                    If Not Found Then 'il esiste in base ma non in proposed
                        LineNodeTertiaryParent.Proposed = New RU.HeatLoad(Decimal.MaxValue)
                        LineNodeTertiaryParent.ProposedLinked = False
                        LineNodeTertiaryParent.DifferenceVisible = True
                    End If
                End If
            Next

            'New Proposed Equipemnts
            For Each PropEquipment As BaseEquipment In ModelProposed.Equipments
                If TypeOf PropEquipment Is Compressor Then
                    Dim PropCompressor As Compressor = CType(PropEquipment, Compressor)
                    Dim LineNodeTertiaryParent As MeasureLineNode

                    ' The test is by name only, with no type check. A proposed compressor whose
                    ' name belongs to a non-compressor in the base gets no row from this pass or
                    ' from the base pass.
                    If Not ModelBase.Equipments.Contains(PropCompressor.Name) Then 'non esiste nel base
                        'Heat Load
                        LineNodeTertiaryParent = New MeasureLineNode("Heat load")
                        LineNodeSecondaryParent.Nodes.Add(LineNodeTertiaryParent)
                        LineNodeTertiaryParent.Topic = PropCompressor.Name
                        LineNodeTertiaryParent.TopicLinked = True
                        ' With no base counterpart, the base side holds the marker and the
                        ' proposed side holds the real value, mirroring the base-only case above.
                        LineNodeTertiaryParent.Base = New RU.HeatLoad(Decimal.MaxValue)
                        LineNodeTertiaryParent.BaseLinked = False
                        LineNodeTertiaryParent.Proposed = New RU.HeatLoad(PropCompressor.RemainingEnergySuperheat)
                        LineNodeTertiaryParent.ProposedLinked = False
                        LineNodeTertiaryParent.DifferenceVisible = True
                        LineNodeTertiaryParent.UnitsList = UnitList
                        LineNodeTertiaryParent.DecimalPrecision = 1
                        LineNodeTertiaryParent.Unit = Unit
                    End If
                End If
            Next

            'Existing Base Equipemnts
            For Each BaseEquipment As BaseEquipment In ModelBase.Equipments
                If TypeOf BaseEquipment Is Desuperheater Then
                    Dim BaseDesuperheater As Desuperheater = CType(BaseEquipment, Desuperheater)
                    Dim LineNodeTertiaryParent As MeasureLineNode
                    Dim Found As Boolean

                    'Heat Load
                    LineNodeTertiaryParent = New MeasureLineNode("Heat load")
                    LineNodeSecondaryParent.Nodes.Add(LineNodeTertiaryParent)
                    LineNodeTertiaryParent.Topic = BaseDesuperheater.Name
                    LineNodeTertiaryParent.TopicLinked = True
                    LineNodeTertiaryParent.Base = New RU.HeatLoad(BaseDesuperheater.RemainingEnergySuperheat)

                    LineNodeTertiaryParent.BaseLinked = False
                    LineNodeTertiaryParent.UnitsList = UnitList
                    LineNodeTertiaryParent.DecimalPrecision = 1
                    LineNodeTertiaryParent.Unit = Unit

                    ' Found is cleared on every pass for the same loop-local reason as in the
                    ' compressor loop.
                    Found = False
                    ' Matched by name. If the proposed item with this name is not a
                    ' desuperheater, the row keeps the missing marker.
                    If ModelProposed.Equipments.Contains(BaseDesuperheater.Name) AndAlso TypeOf ModelProposed.Equipments.Find(BaseDesuperheater.Name) Is Desuperheater Then 'dans le model proposes
                        Dim PropDesuperheater As Desuperheater = CType(ModelProposed.Equipments.Find(BaseDesuperheater.Name), Desuperheater)
                        LineNodeTertiaryParent.Proposed = New RU.HeatLoad(PropDesuperheater.RemainingEnergySuperheat)
                        LineNodeTertiaryParent.ProposedLinked = False
                        LineNodeTertiaryParent.DifferenceVisible = True
                        Found = True
                    End If
                    If Not Found Then 'il esiste in base ma non in proposed
                        LineNodeTertiaryParent.Proposed = New RU.HeatLoad(Decimal.MaxValue)
                        LineNodeTertiaryParent.ProposedLinked = False
                        LineNodeTertiaryParent.DifferenceVisible = True
                    End If
                End If
            Next

            'New Proposed Equipemnts
            For Each PropEquipment As BaseEquipment In ModelProposed.Equipments
                If TypeOf PropEquipment Is Desuperheater Then
                    Dim PropDesuperheater As Desuperheater = CType(PropEquipment, Desuperheater)
                    Dim LineNodeTertiaryParent As MeasureLineNode

                    If Not ModelBase.Equipments.Contains(PropDesuperheater.Name) Then 'non esiste nel base
                        'Heat Load
                        LineNodeTertiaryParent = New MeasureLineNode("Heat load")
                        LineNodeSecondaryParent.Nodes.Add(LineNodeTertiaryParent)
                        LineNodeTertiaryParent.Topic = PropDesuperheater.Name
                        LineNodeTertiaryParent.TopicLinked = True
                        LineNodeTertiaryParent.Base = New RU.HeatLoad(Decimal.MaxValue)
                        LineNodeTertiaryParent.BaseLinked = False
                        LineNodeTertiaryParent.Proposed = New RU.HeatLoad(PropDesuperheater.RemainingEnergySuperheat)
                        LineNodeTertiaryParent.ProposedLinked = False
                        LineNodeTertiaryParent.DifferenceVisible = True
                        LineNodeTertiaryParent.UnitsList = UnitList
                        LineNodeTertiaryParent.DecimalPrecision = 1
                        LineNodeTertiaryParent.Unit = Unit
                    End If
                End If
            Next

            '--------------------------Oil
            LineNodeSecondaryParent = New MeasureLineNode("Heat load")
            LineNodeMainParent.Nodes.Add(LineNodeSecondaryParent)
            LineNodeSecondaryParent.Topic = LR.GetString(LanguageResources.ResourcesString.Oil, LanguageResources.LanguageSelection.Default)
            ' As with Superheat, the Oil subtotal uses the unchecked room values, converted to the
            ' display unit.
            LineNodeSecondaryParent.Base = New RU.HeatLoad(TotalOilBase.Value(Unit), Unit)
            LineNodeSecondaryParent.BaseLinked = False
            LineNodeSecondaryParent.Proposed = New RU.HeatLoad(TotalOilProposed.Value(Unit), Unit)
            LineNodeSecondaryParent.ProposedLinked = False
            LineNodeSecondaryParent.DifferenceVisible = True
            LineNodeSecondaryParent.UnitsList = UnitList
            LineNodeSecondaryParent.DecimalPrecision = 1
            LineNodeSecondaryParent.Unit = Unit

            'Existing Base Equipments
            For Each BaseEquipment As BaseEquipment In ModelBase.Equipments
                If TypeOf BaseEquipment Is Compressor Then
                    Dim BaseCompressor As Compressor = CType(BaseEquipment, Compressor)
                    Dim LineNodeTertiaryParent As MeasureLineNode
                    Dim Found As Boolean

                    'Heat Load
                    LineNodeTertiaryParent = New MeasureLineNode("Heat load")
                    LineNodeSecondaryParent.Nodes.Add(LineNodeTertiaryParent)
                    LineNodeTertiaryParent.Topic = BaseCompressor.Name
                    LineNodeTertiaryParent.TopicLinked = True
                    LineNodeTertiaryParent.Base = New RU.HeatLoad(BaseCompressor.RemainingEnergyOil)
                    LineNodeTertiaryParent.BaseLinked = False
                    LineNodeTertiaryParent.UnitsList = UnitList
                    LineNodeTertiaryParent.DecimalPrecision = 1
                    LineNodeTertiaryParent.Unit = Unit

                    ' Found is cleared on every pass so that an earlier compressor's match cannot
                    ' carry over to this one.
                    Found = False
                    ' Matched by name. If the proposed item with this name is not a
                    ' compressor, the row keeps the missing marker.
                    If ModelProposed.Equipments.Contains(BaseCompressor.Name) AndAlso TypeOf ModelProposed.Equipments.Find(BaseCompressor.Name) Is Compressor Then 'dans le model proposes
                        Dim PropCompressor As Compressor = CType(ModelProposed.Equipments.Find(BaseCompressor.Name), Compressor)
                        LineNodeTertiaryParent.Proposed = New RU.HeatLoad(PropCompressor.RemainingEnergyOil)
                        LineNodeTertiaryParent.ProposedLinked = False
                        LineNodeTertiaryParent.DifferenceVisible = True
                        Found = True
                    End If
                    If Not Found Then 'il esiste in base ma non in proposed
                        LineNodeTertiaryParent.Proposed = New RU.HeatLoad(Decimal.MaxValue)
                        LineNodeTertiaryParent.ProposedLinked = False
                        LineNodeTertiaryParent.DifferenceVisible = True
                    End If
                End If
            Next

            'New Proposed Equipements
            For Each PropEquipment As BaseEquipment In ModelProposed.Equipments
                If TypeOf PropEquipment Is Compressor Then
                    Dim PropCompressor As Compressor = CType(PropEquipment, Compressor)
                    Dim LineNodeTertiaryParent As MeasureLineNode

                    If Not ModelBase.Equipments.Contains(PropCompressor.Name) Then 'non esiste nel base
                        'Heat Load
                        LineNodeTertiaryParent = New MeasureLineNode("Heat load")
                        LineNodeSecondaryParent.Nodes.Add(LineNodeTertiaryParent)
                        LineNodeTertiaryParent.Topic = PropCompressor.Name
                        LineNodeTertiaryParent.TopicLinked = True
                        LineNodeTertiaryParent.Base = New RU.HeatLoad(Decimal.MaxValue)
                        LineNodeTertiaryParent.BaseLinked = False
                        LineNodeTertiaryParent.Proposed = New RU.HeatLoad(PropCompressor.RemainingEnergyOil)
                        LineNodeTertiaryParent.ProposedLinked = False
                        LineNodeTertiaryParent.DifferenceVisible = True
                        LineNodeTertiaryParent.UnitsList = UnitList
                        LineNodeTertiaryParent.DecimalPrecision = 1
                        LineNodeTertiaryParent.Unit = Unit
                    End If
                End If
            Next

            'Existing Base Equipements
            For Each BaseEquipment As BaseEquipment In ModelBase.Equipments
                If TypeOf BaseEquipment Is Oilcooler Then
                    Dim BaseOilcooler As Oilcooler = CType(BaseEquipment, Oilcooler)
                    Dim LineNodeTertiaryParent As MeasureLineNode
                    Dim Found As Boolean

                    'Heat Load
                    LineNodeTertiaryParent = New MeasureLineNode("Heat load")
                    LineNodeSecondaryParent.Nodes.Add(LineNodeTertiaryParent)
                    LineNodeTertiaryParent.Topic = BaseOilcooler.Name
                    LineNodeTertiaryParent.TopicLinked = True
                    LineNodeTertiaryParent.Base = New RU.HeatLoad(BaseOilcooler.RemainingEnergyOil)
                    LineNodeTertiaryParent.BaseLinked = False
                    LineNodeTertiaryParent.UnitsList = UnitList
                    LineNodeTertiaryParent.DecimalPrecision = 1
                    LineNodeTertiaryParent.Unit = Unit

                    ' Found is cleared on every pass so that an earlier oil cooler's match cannot
                    ' suppress this one's marker.
                    Found = False
                    ' Matched by name. If the proposed item with this name is not an oil
                    ' cooler, the row keeps the missing marker.
                    If ModelProposed.Equipments.Contains(BaseOilcooler.Name) AndAlso TypeOf ModelProposed.Equipments.Find(BaseOilcooler.Name) Is Oilcooler Then 'dans le model proposes
                        Dim PropOilcooler As Oilcooler = CType(ModelProposed.Equipments.Find(BaseOilcooler.Name), Oilcooler)
                        LineNodeTertiaryParent.Proposed = New RU.HeatLoad(PropOilcooler.RemainingEnergyOil)
                        LineNodeTertiaryParent.ProposedLinked = False
                        LineNodeTertiaryParent.DifferenceVisible = True
                        Found = True
                    End If
                    If Not Found Then 'il esiste in base ma non in proposed
                        LineNodeTertiaryParent.Proposed = New RU.HeatLoad(Decimal.MaxValue)
                        LineNodeTertiaryParent.ProposedLinked = False
                        LineNodeTertiaryParent.DifferenceVisible = True
                    End If
                End If
            Next

            'New Proposed Equipemnts
            For Each PropEquipment As BaseEquipment In ModelProposed.Equipments
                If TypeOf PropEquipment Is Oilcooler Then
                    Dim PropOilcooler As Oilcooler = CType(PropEquipment, Oilcooler)
                    Dim LineNodeTertiaryParent As MeasureLineNode

                    If Not ModelBase.Equipments.Contains(PropOilcooler.Name) Then 'non esiste nel base
                        'Heat Load
                        LineNodeTertiaryParent = New MeasureLineNode("Heat load")
                        LineNodeSecondaryParent.Nodes.Add(LineNodeTertiaryParent)
                        LineNodeTertiaryParent.Topic = PropOilcooler.Name
                        LineNodeTertiaryParent.TopicLinked = True
                        LineNodeTertiaryParent.Base = New RU.HeatLoad(Decimal.MaxValue)
                        LineNodeTertiaryParent.BaseLinked = False
                        LineNodeTertiaryParent.Proposed = New RU.HeatLoad(PropOilcooler.RemainingEnergyOil)
                        LineNodeTertiaryParent.ProposedLinked = False
                        LineNodeTertiaryParent.DifferenceVisible = True
                        LineNodeTertiaryParent.UnitsList = UnitList
                        LineNodeTertiaryParent.DecimalPrecision = 1
                        LineNodeTertiaryParent.Unit = Unit
                    End If
                End If
            Next

            ' Only the root is returned; the subtotal and equipment rows reach the caller through
            ' its Nodes collection.
            Return LineNodeMainParent
        End Function

        ''' <summary>
        ''' Returns a two-level tree: a Total row for the room, then one child per compressor or
        ''' supercharger. Children come in base equipment order with both types interleaved,
        ''' followed by proposed-only items.
        ''' </summary>
        Private Function BuildGlobal_ElectricityCO2Emissions(ByRef ModelBase As RefrigerationModel, ByRef ModelProposed As RefrigerationModel) As AbstractLineNode
            ' All rows use this display unit and choice list, while the values themselves are
            ' stored in kilograms per year. The row's Unit is therefore set separately from the
            ' unit of its stored quantity.
            Dim Unit As RU.MassFlow.Unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, 11), RU.MassFlow.Unit)
            Dim UnitList As List(Of RU.AUnit) = CType(RU.UnitUtil.GetUnitsList(RU.MassFlow.Unit.BaseUnit, 7), List(Of RU.AUnit))
            Dim LineNodeParent, LineNodeChild As MeasureLineNode
            ' A single flag at function level is shared by every loop below, so each branch clears
            ' it before matching.
            Dim Found As Boolean = False

            LineNodeParent = New MeasureLineNode("Mass flow")
            LineNodeParent.Topic = LR.GetString(LanguageResources.ResourcesString.Total, LanguageResources.LanguageSelection.Default)
            LineNodeParent.Unit = Unit
            LineNodeParent.UnitsList = UnitList
            LineNodeParent.DecimalPrecision = 1
            ' Room emissions are wrapped with an explicit KiloPerYear unit rather than being
            ' converted to Unit, unlike the heat load totals.
            LineNodeParent.Base = New RU.MassFlow(CType(ModelBase.Room, RF.RefrigerationRoom).ElectricityCO2Emissions, RU.MassFlow.Unit.KiloPerYear)
            LineNodeParent.Proposed = New RU.MassFlow(CType(ModelProposed.Room, RF.RefrigerationRoom).ElectricityCO2Emissions, RU.MassFlow.Unit.KiloPerYear)
            LineNodeParent.DifferenceVisible = True

            'Pour tous les Compresseur
            'Existing Base Equipment
            For Each Equipment As BaseEquipment In ModelBase.Equipments
                If TypeOf Equipment Is Compressor Then
                    Dim BA As Compressor = CType(Equipment, Compressor)
                    Found = False

                    LineNodeChild = New MeasureLineNode("Mass flow")
                    LineNodeParent.Nodes.Add(LineNodeChild)
                    LineNodeChild.Topic = Equipment.Name
                    LineNodeChild.TopicLinked = True
                    LineNodeChild.Unit = Unit
                    LineNodeChild.UnitsList = UnitList
                    LineNodeChild.DecimalPrecision = 1
                    ' The base value comes from the equipment's CompressorResults, whereas heat
                    ' load rows read values straight from the equipment.
                    LineNodeChild.Base = New RU.MassFlow(BA.CompressorResults.ElectricityCO2Emissions, RU.MassFlow.Unit.KiloPerYear)
                    ' Matching is by name and then by type. A same-named proposed item of another
                    ' type leaves Found False and so falls to the marker.
                    If (ModelProposed.Equipments.Contains(BA.Name)) Then 'dans le model proposes
                        Dim PR As BaseEquipment = ModelProposed.Equipments.Find(BA.Name)
                        If TypeOf PR Is Compressor Then

                            Dim Am As Compressor = CType(PR, Compressor)
                            LineNodeChild.Proposed = New RU.MassFlow(Am.CompressorResults.ElectricityCO2Emissions,
                                                                     RU.MassFlow.Unit.KiloPerYear)
                            Found = True
                        End If

                    End If

                    If (Not Found) Then 'il existe en base mais pas dans proposes..
                        ' The marker is built without a unit, whereas real values carry
                        ' KiloPerYear.
                        LineNodeChild.Proposed = New RU.MassFlow(Decimal.MaxValue)
                    End If
                    LineNodeChild.DifferenceVisible = True

                    'Pour tous les Supercharger
                ElseIf TypeOf Equipment Is Supercharger Then
                    Dim BA As Supercharger = CType(Equipment, Supercharger)
                    Found = False

                    LineNodeChild = New MeasureLineNode("Mass flow")
                    LineNodeParent.Nodes.Add(LineNodeChild)
                    LineNodeChild.Topic = Equipment.Name
                    LineNodeChild.TopicLinked = True
                    LineNodeChild.Unit = Unit
                    LineNodeChild.UnitsList = UnitList
                    LineNodeChild.DecimalPrecision = 1
                    LineNodeChild.Base = New RU.MassFlow(BA.SuperchargerResults.ElectricityCO2Emissions, RU.MassFlow.Unit.KiloPerYear)
                    ' The proposed supercharger is matched by name, then confirmed by type before
                    ' it is cast.
                    If (ModelProposed.Equipments.Contains(BA.Name)) Then 'dans le model proposes
                        Dim PR As BaseEquipment = ModelProposed.Equipments.Find(BA.Name)
                        If TypeOf PR Is Supercharger Then

                            Dim Am As Supercharger = CType(PR, Supercharger)
                            LineNodeChild.Proposed = New RU.MassFlow(Am.SuperchargerResults.ElectricityCO2Emissions,
                                                                     RU.MassFlow.Unit.KiloPerYear)
                            Found = True
                        End If

                    End If

                    ' This covers both the absent-name case and the wrong-type case for
                    ' superchargers.
                    If (Not Found) Then 'il existe en base mais pas dans proposes..
                        LineNodeChild.Proposed = New RU.MassFlow(Decimal.MaxValue)
                    End If
                    LineNodeChild.DifferenceVisible = True
                End If
            Next

            'New Proposed Equipment
            For Each Equipment As BaseEquipment In ModelProposed.Equipments
                If TypeOf Equipment Is Compressor Then
                    Dim BA As Compressor = CType(Equipment, Compressor)
                    Found = False

                    ' If a proposed compressor's name is used by any base item, no row is added
                    ' here. The base pass has already handled it if that base item was a
                    ' compressor or supercharger.
                    If (Not ModelBase.Equipments.Contains(BA.Name)) Then 'ajout Compresseur dans proposed mais existe pas dans base
                        LineNodeChild = New MeasureLineNode("Mass flow")
                        LineNodeParent.Nodes.Add(LineNodeChild)
                        LineNodeChild.Topic = Equipment.Name
                        LineNodeChild.TopicLinked = True
                        LineNodeChild.Unit = Unit
                        LineNodeChild.UnitsList = UnitList
                        LineNodeChild.DecimalPrecision = 1
                        ' No base counterpart exists, so the base side holds the marker and the
                        ' proposed side holds the real emissions.
                        LineNodeChild.Base = New RU.MassFlow(Decimal.MaxValue)
                        LineNodeChild.Proposed = New RU.MassFlow(BA.CompressorResults.ElectricityCO2Emissions, RU.MassFlow.Unit.KiloPerYear)
                        LineNodeChild.DifferenceVisible = True
                    End If

                    'Pour tous les Supercharger
                ElseIf TypeOf Equipment Is Supercharger Then
                    Dim BA As Supercharger = CType(Equipment, Supercharger)
                    Found = False

                    ' Same name-only test for superchargers; a name already present in the base
                    ' model suppresses the row here.
                    If (Not ModelBase.Equipments.Contains(BA.Name)) Then 'ajout Supercharger dans proposed mais existe pas dans base
                        LineNodeChild = New MeasureLineNode("Mass flow")
                        LineNodeParent.Nodes.Add(LineNodeChild)
                        LineNodeChild.Topic = Equipment.Name
                        LineNodeChild.TopicLinked = True
                        LineNodeChild.Unit = Unit
                        LineNodeChild.UnitsList = UnitList
                        LineNodeChild.DecimalPrecision = 1
                        LineNodeChild.Base = New RU.MassFlow(Decimal.MaxValue)
                        LineNodeChild.Proposed = New RU.MassFlow(BA.SuperchargerResults.ElectricityCO2Emissions, RU.MassFlow.Unit.KiloPerYear)
                        LineNodeChild.DifferenceVisible = True
                    End If
                End If
            Next

            ' The caller receives the Total node, with all equipment rows attached beneath it.
            Return LineNodeParent
        End Function

#End Region

    End Class
End Namespace
