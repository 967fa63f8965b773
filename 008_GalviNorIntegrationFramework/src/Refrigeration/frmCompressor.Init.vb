' Fills the compressor form's drop-down lists with fixed choices and attaches a right-click menu
' to the form. Each list is cleared and then filled with display strings that Parser's ToString
' helpers make from enum members. The base and proposed sides get identical lists of compressor
' type, refrigerant, efficiency calculation method and oil cooling type. Because every list is
' cleared first, running Init again rebuilds the lists instead of adding duplicates, and it also
' replaces the form's context menu with a new Rename and Delete menu.
Imports GalviNor.Integration.Framework.frmDiagramViewerRef
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources

Namespace Refrigeration
Partial Class frmCompressor
    Inherits BaseFramework.View.AEquipmentForm
    Implements IRefrigerationForm

    ''' <summary>
    ''' Builds every list in a fixed order, so an entry's position in a list always stands for the
    ''' same enum member. Code that reads or sets selections by index depends on this order being
    ''' kept.
    ''' </summary>
    Private Sub Init()
        ' Clearing before adding means a second call leaves exactly three entries here, not six.
        cboBaseCompressorType.Items.Clear()
        ' Only the display string goes into the list, not the enum value, so turning a selection
        ' back into a value depends on Parser's text or on the item's position.
        cboBaseCompressorType.Items.Add(BaseFramework.Parser.CompressorTypeToString(BaseFramework.Parser.CompressorType.Reciprocating))
        cboBaseCompressorType.Items.Add(BaseFramework.Parser.CompressorTypeToString(BaseFramework.Parser.CompressorType.SingleScrew))
        cboBaseCompressorType.Items.Add(BaseFramework.Parser.CompressorTypeToString(BaseFramework.Parser.CompressorType.TwinScrew))
        ' Runs after the last Add so that it works on the finished list. Each of the eight lists
        ' gets the same call at the end of its block.
        AdjustDropDownWidth(cboBaseCompressorType)

        ' Holds 23 refrigerants in this order, from R12 at index 0 to ISC55 at index 22. The
        ' proposed list below repeats this order exactly.
        cboBaseRefrigerant.Items.Clear()
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R12))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R123))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R1234yf))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R134a))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R1270))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R22))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R508B))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R5116))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R290))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R600))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R600a))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R601))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R601a))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R611))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R717))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R718))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R723))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R744))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R764))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R764a))
        ' The ISC entries come after the numbered R codes, so adding a refrigerant between them
        ' shifts these indexes up by one.
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.ISC504))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.ISC506))
        cboBaseRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.ISC55))
        AdjustDropDownWidth(cboBaseRefrigerant)

        ' Index 0 is isentropic efficiency, 1 is specific consumption and 2 is based on motor
        ' size. The proposed method list uses the same three positions.
        cboBaseCalculationMethod.Items.Clear()
        cboBaseCalculationMethod.Items.Add(BaseFramework.Parser.CompressorEfficiencyCalculationToString(BaseFramework.Parser.CompressorEfficiencyCalculation.IsentropicEfficiency))
        cboBaseCalculationMethod.Items.Add(BaseFramework.Parser.CompressorEfficiencyCalculationToString(BaseFramework.Parser.CompressorEfficiencyCalculation.SpecificConsumption))
        cboBaseCalculationMethod.Items.Add(BaseFramework.Parser.CompressorEfficiencyCalculationToString(BaseFramework.Parser.CompressorEfficiencyCalculation.BasedOnMotorSize))
        AdjustDropDownWidth(cboBaseCalculationMethod)

        ' Index 0 is thermosiphon, 1 is external cooler and 2 is liquid injection, in both the
        ' base and the proposed lists.
        cboBaseOilCoolingType.Items.Clear()
        cboBaseOilCoolingType.Items.Add(BaseFramework.Parser.OilcoolingTypeToString(BaseFramework.Parser.OilcoolingType.Thermosiphon))
        cboBaseOilCoolingType.Items.Add(BaseFramework.Parser.OilcoolingTypeToString(BaseFramework.Parser.OilcoolingType.ExternalCooler))
        cboBaseOilCoolingType.Items.Add(BaseFramework.Parser.OilcoolingTypeToString(BaseFramework.Parser.OilcoolingType.LiquidInjection))
        AdjustDropDownWidth(cboBaseOilCoolingType)

        ' The proposed compressor type list copies the base list entry for entry. If one of the
        ' two lists is changed without the other, the same index would mean different values on
        ' each side.
        cboProposedCompressorType.Items.Clear()
        cboProposedCompressorType.Items.Add(BaseFramework.Parser.CompressorTypeToString(BaseFramework.Parser.CompressorType.Reciprocating))
        cboProposedCompressorType.Items.Add(BaseFramework.Parser.CompressorTypeToString(BaseFramework.Parser.CompressorType.SingleScrew))
        cboProposedCompressorType.Items.Add(BaseFramework.Parser.CompressorTypeToString(BaseFramework.Parser.CompressorType.TwinScrew))
        AdjustDropDownWidth(cboProposedCompressorType)

        ' Same 23 refrigerants as the base list and in the same order. For example, index 3 is
        ' R134a in both lists.
        cboProposedRefrigerant.Items.Clear()
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R12))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R123))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R1234yf))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R134a))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R1270))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R22))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R508B))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R5116))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R290))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R600))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R600a))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R601))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R601a))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R611))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R717))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R718))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R723))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R744))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R764))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.R764a))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.ISC504))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.ISC506))
        cboProposedRefrigerant.Items.Add(BaseFramework.Parser.RefrigerantToString(Physics.Refrigerants.Refrigerant.ISC55))
        AdjustDropDownWidth(cboProposedRefrigerant)

        ' Must keep the same three methods in the same order as cboBaseCalculationMethod.
        cboProposedCalculationMethod.Items.Clear()
        cboProposedCalculationMethod.Items.Add(BaseFramework.Parser.CompressorEfficiencyCalculationToString(BaseFramework.Parser.CompressorEfficiencyCalculation.IsentropicEfficiency))
        cboProposedCalculationMethod.Items.Add(BaseFramework.Parser.CompressorEfficiencyCalculationToString(BaseFramework.Parser.CompressorEfficiencyCalculation.SpecificConsumption))
        cboProposedCalculationMethod.Items.Add(BaseFramework.Parser.CompressorEfficiencyCalculationToString(BaseFramework.Parser.CompressorEfficiencyCalculation.BasedOnMotorSize))
        AdjustDropDownWidth(cboProposedCalculationMethod)

        ' Must keep the same three oil cooling types in the same order as cboBaseOilCoolingType.
        cboProposedOilCoolingType.Items.Clear()
        cboProposedOilCoolingType.Items.Add(BaseFramework.Parser.OilcoolingTypeToString(BaseFramework.Parser.OilcoolingType.Thermosiphon))
        cboProposedOilCoolingType.Items.Add(BaseFramework.Parser.OilcoolingTypeToString(BaseFramework.Parser.OilcoolingType.ExternalCooler))
        cboProposedOilCoolingType.Items.Add(BaseFramework.Parser.OilcoolingTypeToString(BaseFramework.Parser.OilcoolingType.LiquidInjection))
        AdjustDropDownWidth(cboProposedOilCoolingType)

        'Adding renaming capacity
        Dim ctxMenu As New ContextMenuStrip

        ' The menu text is always taken in English, whatever language the rest of the interface
        ' uses. Item 0 must be Rename, because the lines below address the items by position.
        ctxMenu.Items.Add(ResourcesUtil.GetString(STR_RENAME, LanguageSelection.English))
        ' Item 1 is Delete. Adding another entry before these two would shift the indexes and
        ' attach the handlers to the wrong items.
        ctxMenu.Items.Add(ResourcesUtil.GetString(STR_DELETE, LanguageSelection.English))
        ' A name makes the item findable by key in ctxMenu.Items, so code does not have to depend
        ' on its position.
        ctxMenu.Items(0).Name = "cmdRename"
        ctxMenu.Items(1).Name = "cmdDelete"

        ' Replaces any context menu the form already had. After a repeated Init call, the old menu
        ' and its handlers are no longer attached to the form.
        Me.ContextMenuStrip = ctxMenu

        ' The handlers are attached to items of the menu that was just created. Running Init again
        ' therefore does not stack a second Rename handler on the same item.
        AddHandler ctxMenu.Items(0).Click, AddressOf Rename
        ' Delete is wired the same way as Rename. Both methods must accept a Click event's sender
        ' and arguments for AddressOf to bind them.
        AddHandler ctxMenu.Items(1).Click, AddressOf Delete
    End Sub

End Class
End Namespace
