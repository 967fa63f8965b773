' Recolours the furnace form's input text boxes from validation results, one group of fields per
' method (steam, walls, burners, flue gases, general information, load). Each method takes a stack
' of ValidationItem and a flag that picks either the proposed set or the base set of boxes. It
' first paints every box in its group with the valid colour, then pops each item and paints the
' box matching its PropertyID with the invalid colour. Each method empties the stack it receives,
' and items whose ID belongs to no box in the group are dropped. Burner errors name the burner by
' a number inside the item's Comment text, which is recovered by stripping a resource template's
' fixed text.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util
Imports Constants = GalviNor.Util.Constants

Namespace ThermalEquipment.Direct_Furnace
Partial Public Class frmDirectFurnace
    Inherits System.Windows.Forms.Form
    Implements Boiler_Room.Boilerroom_System.IBoilerForm(Of DirectFurnace)

    ''' <summary>
    ''' Resetting all four steam boxes before reading the stack matters: without it, a box marked
    ''' invalid on an earlier refresh would stay in the invalid colour after the user corrected it.
    ''' Doing the reset after the loop would instead wipe out the marks just made. When the stack is
    ''' empty, every box simply ends up in the valid colour.
    ''' </summary>
    Private Sub RefreshValidationSteam(ErrorStack As Stack(Of ValidationItem), IsProposed As Boolean)
        ' The New instance is only a placeholder, because the first Pop replaces it. If the stack
        ' is empty, it is never read.
        Dim tempVI As New ValidationItem
        If IsProposed Then
            txtProposedSteamFlowrate.ForeColor = Constants.VALID_FORECOLOR
            txtProposedSteamPressure.ForeColor = Constants.VALID_FORECOLOR
            txtProposedSteamSuperheat.ForeColor = Constants.VALID_FORECOLOR
            txtProposedSteamProductionEfficiency.ForeColor = Constants.VALID_FORECOLOR
            ' Draining the stack means it is empty when the method returns, so a caller that needs
            ' the items afterwards must keep its own copy. Duplicate items for the same property
            ' just set the same colour twice.
            While ErrorStack.Count > 0
                tempVI = ErrorStack.Pop
                ' Only the four steam IDs take effect here. Any other PropertyID matches no Case
                ' and is discarded with its item.
                Select Case tempVI.PropertyID
                    Case enumDirectFurnace.SteamFlowrate
                        txtProposedSteamFlowrate.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.SteamPressure
                        txtProposedSteamPressure.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.SteamSuperheat
                        txtProposedSteamSuperheat.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.SteamProductionEfficiency
                        txtProposedSteamProductionEfficiency.ForeColor = Constants.INVALID_FORECOLOR
                End Select
            End While
        Else
            ' The base branch follows the same reset-then-mark steps as the proposed branch, but
            ' on the txtBase boxes, so the two columns are coloured independently.
            txtBaseSteamFlowrate.ForeColor = Constants.VALID_FORECOLOR
            txtBaseSteamPressure.ForeColor = Constants.VALID_FORECOLOR
            txtBaseSteamSuperheat.ForeColor = Constants.VALID_FORECOLOR
            txtBaseSteamProductionEfficiency.ForeColor = Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                tempVI = ErrorStack.Pop
                Select Case tempVI.PropertyID
                    Case enumDirectFurnace.SteamFlowrate
                        txtBaseSteamFlowrate.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.SteamPressure
                        txtBaseSteamPressure.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.SteamSuperheat
                        txtBaseSteamSuperheat.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.SteamProductionEfficiency
                        txtBaseSteamProductionEfficiency.ForeColor = Constants.INVALID_FORECOLOR
                End Select
            End While
        End If
    End Sub
    ''' <summary>
    ''' Follows the same reset-then-mark pattern as the steam method, for five wall fields. Two of
    ''' those fields are not direct controls of the form but live inside the UcEmissivityWall user
    ''' control.
    ''' </summary>
    Private Sub RefreshValidationWalls(ErrorStack As Stack(Of ValidationItem), IsProposed As Boolean)
        Dim tempVI As New ValidationItem
        If IsProposed Then
            txtProposedWallsCoveringSurface.ForeColor = Constants.VALID_FORECOLOR
            txtProposedWallsAmbientTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtProposedWallsAverageTemperatureSurface.ForeColor = Constants.VALID_FORECOLOR
            ' The emissivity and convection coefficient boxes are reached through
            ' UcEmissivityWall's members. Renaming them inside that control would break both the
            ' reset here and the marking below.
            UcEmissivityWall.txtProposedWallsEmissivity.ForeColor = Constants.VALID_FORECOLOR
            UcEmissivityWall.txtProposedWallsConvectionCoefficient.ForeColor = Constants.VALID_FORECOLOR
            ' Items for wall IDs outside these five cases are popped and ignored, like any
            ' unmatched ID.
            While ErrorStack.Count > 0
                tempVI = ErrorStack.Pop
                Select Case tempVI.PropertyID
                    Case enumDirectFurnace.WallsCoveringSurface
                        txtProposedWallsCoveringSurface.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.WallsAmbientTemperature
                        txtProposedWallsAmbientTemperature.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.WallsAverageTemperatureSurface
                        txtProposedWallsAverageTemperatureSurface.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.WallsEmissivity
                        UcEmissivityWall.txtProposedWallsEmissivity.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.WallsConvectionCoefficient
                        UcEmissivityWall.txtProposedWallsConvectionCoefficient.ForeColor = Constants.INVALID_FORECOLOR
                End Select
            End While
        Else
            ' The base branch resets the same five fields on the base side, including the two
            ' inside UcEmissivityWall.
            txtBaseWallsCoveringSurface.ForeColor = Constants.VALID_FORECOLOR
            txtBaseWallsAmbientTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtBaseWallsAverageTemperatureSurface.ForeColor = Constants.VALID_FORECOLOR
            UcEmissivityWall.txtBaseWallsEmissivity.ForeColor = Constants.VALID_FORECOLOR
            UcEmissivityWall.txtBaseWallsConvectionCoefficient.ForeColor = Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                tempVI = ErrorStack.Pop
                Select Case tempVI.PropertyID
                    Case enumDirectFurnace.WallsCoveringSurface
                        txtBaseWallsCoveringSurface.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.WallsAmbientTemperature
                        txtBaseWallsAmbientTemperature.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.WallsAverageTemperatureSurface
                        txtBaseWallsAverageTemperatureSurface.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.WallsEmissivity
                        UcEmissivityWall.txtBaseWallsEmissivity.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.WallsConvectionCoefficient
                        UcEmissivityWall.txtBaseWallsConvectionCoefficient.ForeColor = Constants.INVALID_FORECOLOR
                End Select
            End While
        End If
    End Sub

    ''' <summary>
    ''' Burner errors all share one PropertyID, FuelMassRatio, so the ID alone cannot say which
    ''' burner failed. The burner number is instead read from the item's Comment, which is expected
    ''' to be resource 11047's text with the number filled in between the braces.
    ''' </summary>
    Private Sub RefreshValidationBurners(ErrorStack As Stack(Of ValidationItem), IsProposed As Boolean)
        Dim tempVI As New ValidationItem
        ' Pre1 is the template text before the first "{". Post1 is the text between the first "}"
        ' and any next "}", or to the end of the template. The template must contain a "}", or
        ' Split yields one element and index 1 fails. Both parts come from the English resource,
        ' so stripping only works when the Comment was built from that same English text.
        Dim Pre1 As String = LanguageResources.ResourcesUtil.GetString(11047, LanguageResources.LanguageSelection.English).Split("{"c)(0)
        Dim Post1 As String = LanguageResources.ResourcesUtil.GetString(11047, LanguageResources.LanguageSelection.English).Split("}"c)(1)

        If IsProposed Then
            ' Each of the three fossil fuel controls exposes a box named Fuel1MassRatio. Which
            ' burner a box belongs to is decided by the control instance (UcFossilFuel1 to 3), not
            ' by the box name.
            UcFossilFuel1.txtProposedFuel1MassRatio.ForeColor = Constants.VALID_FORECOLOR
            UcFossilFuel2.txtProposedFuel1MassRatio.ForeColor = Constants.VALID_FORECOLOR
            UcFossilFuel3.txtProposedFuel1MassRatio.ForeColor = Constants.VALID_FORECOLOR
            ' The whole stack is drained even though only FuelMassRatio items can change a colour.
            ' Every other item is popped and dropped.
            While ErrorStack.Count > 0
                tempVI = ErrorStack.Pop
                If (tempVI.PropertyID = enumDirectFurnace.FuelMassRatio) Then
                    ' Removes every occurrence of the prefix and suffix, leaving only the
                    ' placeholder value. For example, a comment made of Pre1, then "2", then Post1
                    ' becomes "2". The stripped text is stored back into tempVI.Comment.
                    tempVI.Comment = tempVI.Comment.Replace(Pre1, "").Replace(Post1, "")
                    Dim BurnerNum As Integer = -1
                    ' TryParse needs the leftover text to be a whole integer, with surrounding
                    ' whitespace allowed. If any other wording is still in the text, parsing fails
                    ' and no box is marked for that item.
                    If Integer.TryParse(tempVI.Comment, BurnerNum) Then
                        ' Only burners 1, 2 and 3 have boxes. A parsed number outside that range
                        ' is ignored and its box keeps the valid colour.
                        Select Case BurnerNum
                            Case 1
                                UcFossilFuel1.txtProposedFuel1MassRatio.ForeColor = Constants.INVALID_FORECOLOR
                            Case 2
                                UcFossilFuel2.txtProposedFuel1MassRatio.ForeColor = Constants.INVALID_FORECOLOR
                            Case 3
                                UcFossilFuel3.txtProposedFuel1MassRatio.ForeColor = Constants.INVALID_FORECOLOR
                        End Select
                    End If
                End If
            End While
        Else
            ' The base branch applies the same prefix and suffix stripping and burner lookup to
            ' the txtBase mass ratio box of each fuel control.
            UcFossilFuel1.txtBaseFuel1MassRatio.ForeColor = Constants.VALID_FORECOLOR
            UcFossilFuel2.txtBaseFuel1MassRatio.ForeColor = Constants.VALID_FORECOLOR
            UcFossilFuel3.txtBaseFuel1MassRatio.ForeColor = Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                tempVI = ErrorStack.Pop
                If (tempVI.PropertyID = enumDirectFurnace.FuelMassRatio) Then
                    ' Pre1 and Post1 are computed once before the branch, so both columns strip
                    ' the same template text.
                    tempVI.Comment = tempVI.Comment.Replace(Pre1, "").Replace(Post1, "")
                    Dim BurnerNum As Integer = -1
                    If Integer.TryParse(tempVI.Comment, BurnerNum) Then
                        Select Case BurnerNum
                            Case 1
                                UcFossilFuel1.txtBaseFuel1MassRatio.ForeColor = Constants.INVALID_FORECOLOR
                            Case 2
                                UcFossilFuel2.txtBaseFuel1MassRatio.ForeColor = Constants.INVALID_FORECOLOR
                            Case 3
                                UcFossilFuel3.txtBaseFuel1MassRatio.ForeColor = Constants.INVALID_FORECOLOR
                        End Select
                    End If
                End If
            End While
        End If
    End Sub

    ''' <summary>
    ''' Follows the same reset-then-mark pattern for four flue gas boxes. Only O2, CO, H2 and the
    ''' temperature box have a colour to reset.
    ''' </summary>
    Private Sub RefreshValidationFluegases(ErrorStack As Stack(Of ValidationItem), IsProposed As Boolean)
        Dim tempVI As New ValidationItem
        If IsProposed Then
            txtProposedFluegasO2.ForeColor = Constants.VALID_FORECOLOR
            txtProposedFluegasCO.ForeColor = Constants.VALID_FORECOLOR
            txtProposedFluegasH2.ForeColor = Constants.VALID_FORECOLOR
            txtProposedFluegasTemperature.ForeColor = Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                tempVI = ErrorStack.Pop
                Select Case tempVI.PropertyID
                    Case enumDirectFurnace.FluegasO2
                        txtProposedFluegasO2.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.FluegasCO
                        txtProposedFluegasCO.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.FluegasH2
                        txtProposedFluegasH2.ForeColor = Constants.INVALID_FORECOLOR
                    ' The temperature box is matched by the FluegasTemperature_Form ID. An item
                    ' carrying a different temperature ID would not colour this box.
                    Case enumDirectFurnace.FluegasTemperature_Form
                        txtProposedFluegasTemperature.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.FluegasH2O
                End Select
            End While
        Else
            ' The base side resets the same four flue gas boxes before its own stack is read.
            txtBaseFluegasO2.ForeColor = Constants.VALID_FORECOLOR
            txtBaseFluegasCO.ForeColor = Constants.VALID_FORECOLOR
            txtBaseFluegasH2.ForeColor = Constants.VALID_FORECOLOR
            txtBaseFluegasTemperature.ForeColor = Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                tempVI = ErrorStack.Pop
                Select Case tempVI.PropertyID
                    Case enumDirectFurnace.FluegasO2
                        txtBaseFluegasO2.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.FluegasCO
                        txtBaseFluegasCO.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.FluegasH2
                        txtBaseFluegasH2.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.FluegasTemperature_Form
                        txtBaseFluegasTemperature.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.FluegasH2O
                End Select
            End While
        End If
    End Sub

    ''' <summary>
    ''' Handles the furnace temperature and operating hours boxes with the same reset-then-mark
    ''' steps as the other groups.
    ''' </summary>
    Private Sub RefreshValidationGeneralInformation(ErrorStack As Stack(Of ValidationItem), IsProposed As Boolean)
        Dim tempVI As New ValidationItem
        If IsProposed Then
            txtProposedFurnaceTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtProposedOperatingHours.ForeColor = Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                tempVI = ErrorStack.Pop
                Select Case tempVI.PropertyID
                    Case enumDirectFurnace.FurnaceTemperature
                        ' Writing Me.txtProposedFurnaceTemperature names the same control as the
                        ' unqualified form used in the reset lines above.
                        Me.txtProposedFurnaceTemperature.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.OperatingHours
                        Me.txtProposedOperatingHours.ForeColor = Constants.INVALID_FORECOLOR
                End Select
            End While
        Else
            ' The base branch resets only these two general boxes, so errors for other groups
            ' passed in this stack change nothing.
            txtBaseFurnaceTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtBaseOperatingHours.ForeColor = Constants.VALID_FORECOLOR
            While ErrorStack.Count > 0
                tempVI = ErrorStack.Pop
                Select Case tempVI.PropertyID
                    Case enumDirectFurnace.FurnaceTemperature
                        Me.txtBaseFurnaceTemperature.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.OperatingHours
                        Me.txtBaseOperatingHours.ForeColor = Constants.INVALID_FORECOLOR
                End Select
            End While
        End If
    End Sub

    ''' <summary>
    ''' This is the largest group: sixteen load and material boxes per side, each reset and then
    ''' marked by its own Case. Adding a load field means adding a reset line and a Case in both
    ''' branches, or the new box will never change colour.
    ''' </summary>
    Private Sub RefreshValidationLoad(ErrorStack As Stack(Of ValidationItem), IsProposed As Boolean)
        Dim tempVI As New ValidationItem
        If IsProposed Then
            txtProposedMaterialDescription.ForeColor = Constants.VALID_FORECOLOR
            txtProposedFusingLatentHeat.ForeColor = Constants.VALID_FORECOLOR
            txtProposedFusingTemperature.ForeColor = Constants.VALID_FORECOLOR
            ' Some property IDs differ from the box names. For example, LoadFlowrateIn marks
            ' txtProposedLoadFlowIn and LoadFlowrateOut marks txtProposedLoadFlowOut.
            txtProposedLoadFlowIn.ForeColor = Constants.VALID_FORECOLOR
            txtProposedLoadFlowOut.ForeColor = Constants.VALID_FORECOLOR
            txtProposedTemperatureIn.ForeColor = Constants.VALID_FORECOLOR
            txtProposedTemperatureOut.ForeColor = Constants.VALID_FORECOLOR
            txtProposedHumidityIn.ForeColor = Constants.VALID_FORECOLOR
            txtProposedHumidityOut.ForeColor = Constants.VALID_FORECOLOR
            txtProposedCpIn.ForeColor = Constants.VALID_FORECOLOR
            txtProposedCpOut.ForeColor = Constants.VALID_FORECOLOR
            txtProposedMaterialReactingPercentage.ForeColor = Constants.VALID_FORECOLOR
            txtProposedMaterialEnergyReleased.ForeColor = Constants.VALID_FORECOLOR
            txtProposedCO2Released.ForeColor = Constants.VALID_FORECOLOR
            txtProposedCOReleased.ForeColor = Constants.VALID_FORECOLOR
            txtProposedO2Released.ForeColor = Constants.VALID_FORECOLOR
            ' Each popped item marks at most one box. An item whose ID has no Case in this list
            ' leaves every load box in the valid colour set above.
            While ErrorStack.Count > 0
                tempVI = ErrorStack.Pop
                Select Case tempVI.PropertyID
                    Case enumDirectFurnace.MaterialDescription
                        txtProposedMaterialDescription.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.FusingLatentHeat
                        txtProposedFusingLatentHeat.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.FusingTemperature
                        txtProposedFusingTemperature.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.LoadFlowrateIn
                        txtProposedLoadFlowIn.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.LoadFlowrateOut
                        txtProposedLoadFlowOut.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.TemperatureIn
                        txtProposedTemperatureIn.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.TemperatureOut
                        txtProposedTemperatureOut.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.HumidityIn
                        txtProposedHumidityIn.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.HumidityOut
                        txtProposedHumidityOut.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.CpIn
                        txtProposedCpIn.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.CpOut
                        txtProposedCpOut.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.MaterialReactingPercentage
                        txtProposedMaterialReactingPercentage.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.MaterialEnergyReleased
                        txtProposedMaterialEnergyReleased.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.CO2Released
                        txtProposedCO2Released.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.COReleased
                        txtProposedCOReleased.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.O2Released
                        txtProposedO2Released.ForeColor = Constants.INVALID_FORECOLOR
                End Select
            End While
        Else
            ' The base branch mirrors the proposed one box for box. A field added to only one side
            ' would leave the columns coloured inconsistently.
            txtBaseMaterialDescription.ForeColor = Constants.VALID_FORECOLOR
            txtBaseFusingLatentHeat.ForeColor = Constants.VALID_FORECOLOR
            txtBaseFusingTemperature.ForeColor = Constants.VALID_FORECOLOR
            txtBaseLoadFlowIn.ForeColor = Constants.VALID_FORECOLOR
            txtBaseLoadFlowOut.ForeColor = Constants.VALID_FORECOLOR
            txtBaseTemperatureIn.ForeColor = Constants.VALID_FORECOLOR
            txtBaseTemperatureOut.ForeColor = Constants.VALID_FORECOLOR
            txtBaseHumidityIn.ForeColor = Constants.VALID_FORECOLOR
            txtBaseHumidityOut.ForeColor = Constants.VALID_FORECOLOR
            txtBaseCpIn.ForeColor = Constants.VALID_FORECOLOR
            txtBaseCpOut.ForeColor = Constants.VALID_FORECOLOR
            txtBaseMaterialReactingPercentage.ForeColor = Constants.VALID_FORECOLOR
            txtBaseMaterialEnergyReleased.ForeColor = Constants.VALID_FORECOLOR
            txtBaseCO2Released.ForeColor = Constants.VALID_FORECOLOR
            txtBaseCOReleased.ForeColor = Constants.VALID_FORECOLOR
            txtBaseO2Released.ForeColor = Constants.VALID_FORECOLOR
            ' As in the other methods, the base stack is fully consumed here, so a later call for
            ' the same group needs a freshly filled stack.
            While ErrorStack.Count > 0
                tempVI = ErrorStack.Pop
                Select Case tempVI.PropertyID
                    Case enumDirectFurnace.MaterialDescription
                        txtBaseMaterialDescription.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.FusingLatentHeat
                        txtBaseFusingLatentHeat.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.FusingTemperature
                        txtBaseFusingTemperature.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.LoadFlowrateIn
                        txtBaseLoadFlowIn.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.LoadFlowrateOut
                        txtBaseLoadFlowOut.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.TemperatureIn
                        txtBaseTemperatureIn.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.TemperatureOut
                        txtBaseTemperatureOut.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.HumidityIn
                        txtBaseHumidityIn.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.HumidityOut
                        txtBaseHumidityOut.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.CpIn
                        txtBaseCpIn.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.CpOut
                        txtBaseCpOut.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.MaterialReactingPercentage
                        txtBaseMaterialReactingPercentage.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.MaterialEnergyReleased
                        txtBaseMaterialEnergyReleased.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.CO2Released
                        txtBaseCO2Released.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.COReleased
                        txtBaseCOReleased.ForeColor = Constants.INVALID_FORECOLOR
                    Case enumDirectFurnace.O2Released
                        txtBaseO2Released.ForeColor = Constants.INVALID_FORECOLOR
                End Select
            End While
        End If
    End Sub

End Class
End Namespace
