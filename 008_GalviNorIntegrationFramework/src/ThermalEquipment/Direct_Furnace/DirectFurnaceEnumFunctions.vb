' Converts the direct-furnace enumerations (oxidizer, preheating, material type, fusion type and
' emissivity) between values and display text, and fills Windows Forms combo boxes with that text.
' Each ToString function looks its text up through ResourcesUtil, except emissivity, which uses
' fixed labels. Each Parse function compares its input against freshly computed ToString results,
' so text matches only for the language active when Parse runs. Combo boxes receive the display
' strings themselves, and the matching Parse function turns a selected item back into a value.
' Parse functions map unrecognised text to a default member instead of raising an error.
Imports GalviNor.Integration.LanguageResources

Namespace ThermalEquipment.Direct_Furnace
<CLSCompliant(True)>
Module DirectFurnaceEnumFunctions

#Region "DirectFurnace"

    ''' <summary>
    ''' Any value outside the two oxidizers, including None, gets the None resource text.
    ''' </summary>
    Public Function OxidizerToString(ByVal Value As enumOxidizer) As String
        Select Case Value
            Case enumOxidizer.Oxidizer1
                Return ResourcesUtil.GetString("Oxidizer1")
            Case enumOxidizer.Oxidizer2
                Return ResourcesUtil.GetString("Oxidizer2")
            Case Else
                Return ResourcesUtil.GetString("None")
          End Select
    End Function

    ''' <summary>
    ''' Matching is exact against the current-language text. Any other string, including text saved
    ''' under another language, returns None. For example, passing the current Oxidizer2 text hits
    ''' the second case and returns Oxidizer2.
    ''' </summary>
    Public Function ParseOxidizer(ByVal Value As String) As enumOxidizer
        Select Case Value
            Case OxidizerToString(enumOxidizer.Oxidizer1)
                Return enumOxidizer.Oxidizer1
            Case OxidizerToString(enumOxidizer.Oxidizer2)
                Return enumOxidizer.Oxidizer2
            Case Else
                Return enumOxidizer.None
        End Select
    End Function

    ''' <summary>
    ''' Existing items are cleared first, so repeated calls do not duplicate entries. A null combo
    ''' is ignored.
    ''' </summary>
    Public Sub FeedOxidizerToCombobox(ByVal Combo As System.Windows.Forms.ComboBox)
        If Combo Is Nothing Then Exit Sub
        Combo.Items.Clear()
        Combo.Items.Add(OxidizerToString(enumOxidizer.None))
        Combo.Items.Add(OxidizerToString(enumOxidizer.Oxidizer1))
        Combo.Items.Add(OxidizerToString(enumOxidizer.Oxidizer2))
    End Sub

    ''' <summary>
    ''' NoPreheating and any unlisted value share the "No preheating" text, so both display the same
    ''' way.
    ''' </summary>
    Public Function FurnacePreheatingToString(ByVal Value As enumFurnacePreheating) As String
        Select Case Value
            Case enumFurnacePreheating.Fluegas
                Return ResourcesUtil.GetString("Fluegas")
            Case enumFurnacePreheating.Material
                Return ResourcesUtil.GetString("Material")
            Case enumFurnacePreheating.Other
                Return ResourcesUtil.GetString("Other")
            Case enumFurnacePreheating.NoPreheating
                Return ResourcesUtil.GetString("No preheating")
            Case Else
                Return ResourcesUtil.GetString("No preheating")
        End Select
    End Function

    ''' <summary>
    ''' Unrecognised text returns NoPreheating, which is the same result as an explicit match on
    ''' that text.
    ''' </summary>
    Public Function ParseFurnacePreheating(ByVal Value As String) As enumFurnacePreheating
        Select Case Value
            Case FurnacePreheatingToString(enumFurnacePreheating.Fluegas)
                Return enumFurnacePreheating.Fluegas
            Case FurnacePreheatingToString(enumFurnacePreheating.Material)
                Return enumFurnacePreheating.Material
            Case FurnacePreheatingToString(enumFurnacePreheating.Other)
                Return enumFurnacePreheating.Other
            Case FurnacePreheatingToString(enumFurnacePreheating.NoPreheating)
                Return enumFurnacePreheating.NoPreheating
            Case Else
                Return enumFurnacePreheating.NoPreheating
        End Select
    End Function
      
    ''' <summary>
    ''' The list order (none, material, flue gas, other) differs from the case order above. Because
    ''' the items are plain strings, ParseFurnacePreheating converts a selection back regardless of
    ''' its position.
    ''' </summary>
    Public Sub FeedFurnacePreheatingToCombobbox(ByVal Combo As System.Windows.Forms.ComboBox)
        If Combo Is Nothing Then Return
        Combo.Items.Clear()
        Combo.Items.Add(FurnacePreheatingToString(enumFurnacePreheating.NoPreheating))
        Combo.Items.Add(FurnacePreheatingToString(enumFurnacePreheating.Material))
        Combo.Items.Add(FurnacePreheatingToString(enumFurnacePreheating.Fluegas))
        Combo.Items.Add(FurnacePreheatingToString(enumFurnacePreheating.Other))
    End Sub

    ''' <summary>
    ''' Any value other than Liquid, including unknown ones, displays as Solid.
    ''' </summary>
    Public Function FurnaceMaterialTypeToString(ByVal Value As enumFurnaceMaterialType) As String
        Select Case Value
            Case enumFurnaceMaterialType.Solid
                Return ResourcesUtil.GetString("Solid")
            Case enumFurnaceMaterialType.Liquid
                Return ResourcesUtil.GetString("Liquid")
            Case Else
                Return ResourcesUtil.GetString("Solid")
        End Select
    End Function

    ''' <summary>
    ''' Solid is the fallback, so unmatched text and the Solid text give the same result.
    ''' </summary>
    Public Function ParseFurnaceMaterial(ByVal Value As String) As enumFurnaceMaterialType
        Select Case Value
            Case FurnaceMaterialTypeToString(enumFurnaceMaterialType.Liquid)
                Return enumFurnaceMaterialType.Liquid
            Case FurnaceMaterialTypeToString(enumFurnaceMaterialType.Solid)
                Return enumFurnaceMaterialType.Solid
            Case Else
                Return enumFurnaceMaterialType.Solid
        End Select
    End Function
                                                  
    Public Sub FeedFurnaceMaterialTypeToCombobox(ByVal Combo As System.Windows.Forms.ComboBox)
        If Combo Is Nothing Then Return
        Combo.Items.Clear()

        Combo.Items.Add(FurnaceMaterialTypeToString(enumFurnaceMaterialType.Solid))
        Combo.Items.Add(FurnaceMaterialTypeToString(enumFurnaceMaterialType.Liquid))
    End Sub

    ''' <summary>
    ''' Unlike the other lookups here, this one fetches its text by numeric resource identifier for
    ''' the current language selection. Any value other than Fusion shares the SolidLiquid text.
    ''' </summary>
    Public Function FurnaceMaterialFusionTypeToString(ByVal Value As enumFurnaceMaterialFusionType) As String
        Select Case Value
            Case enumFurnaceMaterialFusionType.SolidLiquid
                Return ResourcesUtil.GetString(11044, LanguageSelection.Current)
            Case enumFurnaceMaterialFusionType.Fusion
                Return ResourcesUtil.GetString(11045, LanguageSelection.Current)
            Case Else
                Return ResourcesUtil.GetString(11044, LanguageSelection.Current)
        End Select
    End Function

    Public Function ParseFurnaceMaterialFusionType(ByVal Value As String) As enumFurnaceMaterialFusionType
        Select Case Value
            Case FurnaceMaterialFusionTypeToString(enumFurnaceMaterialFusionType.Fusion)
                Return enumFurnaceMaterialFusionType.Fusion
            Case FurnaceMaterialFusionTypeToString(enumFurnaceMaterialFusionType.SolidLiquid)
                Return enumFurnaceMaterialFusionType.SolidLiquid
            Case Else
                Return enumFurnaceMaterialFusionType.SolidLiquid
        End Select
    End Function

    Public Sub FeedFurnaceMaterialFusionTypeToCombobox(ByVal Combo As System.Windows.Forms.ComboBox)
        If Combo Is Nothing Then Return
        Combo.Items.Clear()
        Combo.Items.Add(FurnaceMaterialFusionTypeToString(enumFurnaceMaterialFusionType.SolidLiquid))
        Combo.Items.Add(FurnaceMaterialFusionTypeToString(enumFurnaceMaterialFusionType.Fusion))
    End Sub

    ''' <summary>
    ''' Maps each medium to a fixed emissivity factor: 0.94, 0.88 or 1. Any other value returns
    ''' Decimal.MaxValue rather than a factor between 0 and 1.
    ''' </summary>
    Public Function CalculateEmissivity(ByVal Emissivity As enumEmissivity) As Decimal
        Select Case Emissivity
            Case enumEmissivity.Material1
                Return 0.94D
            Case enumEmissivity.Material2
                Return 0.88D
            Case enumEmissivity.Material3
                Return 1
            Case Else
                Return Decimal.MaxValue
        End Select
    End Function

    ''' <summary>
    ''' The labels are fixed English strings rather than resources, so they do not change with the
    ''' language. Unlisted values give an empty string.
    ''' </summary>
    Public Function EmissivityToString(ByVal Value As enumEmissivity) As String
        Select Case Value
            Case enumEmissivity.Material1
                Return "Medium 1"
            Case enumEmissivity.Material2
                Return "Medium 2"
            Case enumEmissivity.Material3
                Return "Medium 3"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Unmatched text returns Material1, so an unlisted value that goes through EmissivityToString
    ''' and back comes out as Material1.
    ''' </summary>
    Public Function ParseEmissivity(ByVal Value As String) As enumEmissivity
        Select Case Value
            Case EmissivityToString(enumEmissivity.Material1)
                Return enumEmissivity.Material1
            Case EmissivityToString(enumEmissivity.Material2)
                Return enumEmissivity.Material2
            Case EmissivityToString(enumEmissivity.Material3)
                Return enumEmissivity.Material3
            Case Else
                Return enumEmissivity.Material1
        End Select
    End Function

#End Region

End Module
End Namespace
