' Each side is shown and read through one shared pair of routines: RefreshCase copies a side's
' combustion object into its check boxes and text boxes, and ReadCase writes them back, with thin
' Base and Proposed wrappers passing in that side's controls. Assigning Base or Proposed refreshes
' that side at once, and the constructor refreshes both while nothing is assigned, so the dialog
' opens with both sides disabled and blank. The mboolIsLoading flag stops the steam handlers from
' reacting to control changes made during a refresh. OK writes both sides into the objects held by
' the form, and field units come from the controller's boiler unit manager when it has one.
Imports GalviNor.Units
Imports GalviNor.Combustion
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.LanguageResources

Namespace Boiler_Room.BoilerCombustion_System
''' <summary>
''' The combustion-air preheating of a boiler, base and proposed side by side: preheating by
''' other heat recovery, by steam (with the steam it takes for the fuel flow handed in) and by an
''' economizer, each with its final air temperature. The caller hands each side a copy of the
''' boiler's combustion and reads it back after OK; a side handed nothing stays disabled.
''' </summary>
Partial Public Class frmCombustionAir

#Region "Members"
    'String ID
    Private Const STR_UNIT As Integer = 1201
    Private Const STR_BASE_CASE As Integer = 1202
    Private Const STR_PROPOSED_CASE As Integer = 1203
    Private Const STR_COMBUSTION_AIR_PREHEAT As Integer = 1216
    Private Const STR_COMBUSTION_AIR_FINAL_TEMP As Integer = 1217
    Private Const STR_OK As Integer = 3604
    Private Const STR_CANCEL As Integer = 3605

    ''' <summary>
    ''' Here the controller is used only for its UnitManager. When it is Nothing, Unit falls back to
    ''' base units.
    ''' </summary>
    Private mobjController As IBoilerFormController
    Private mobjBaseCombustion As IBoilerCombustion
    Private mobjProposedCombustion As IBoilerCombustion
    ''' <summary>
    ''' RefreshCase sets this to True while it writes to the controls, so the CheckedChanged events
    ''' raised by setting Checked do not start another read and refresh.
    ''' </summary>
    Private mboolIsLoading As Boolean
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The refreshes run before any side or fuel flow is assigned, so every input starts disabled
    ''' and empty until Base or Proposed is set.
    ''' </summary>
    Public Sub New(ByVal Controller As IBoilerFormController)
        InitializeComponent()
        mobjController = Controller
        UpdateFormLabels()
        RefreshBase()
        RefreshProposed()
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' What the boiler form knows of each side's fuel when it opens the dialog.
    ''' </summary>
    Public Property BaseFuelFlow As MassFlow
    ''' <summary>
    ''' The methods of this form read only the two fuel flows, in RefreshCase. The fuel properties,
    ''' ratio and atomization values are stored and never read here.
    ''' </summary>
    Public Property BaseFuelProperties As FuelProperties
    Public Property BaseRatioRayonnement As Decimal
    Public Property BaseAtomization As Decimal
    Public Property ProposedFuelFlow As MassFlow
    Public Property ProposedFuelProperties As FuelProperties
    Public Property ProposedRatioRayonnement As Decimal
    Public Property ProposedAtomization As Decimal

    Public Property Base As IBoilerCombustion
        Get
            Return mobjBaseCombustion
        End Get
        Set(ByVal value As IBoilerCombustion)
            mobjBaseCombustion = value
            ' The refresh reads BaseFuelFlow, so the fuel flow should be assigned before Base. If
            ' it is not, the steam flow label stays blank until the next refresh.
            RefreshBase()
        End Set
    End Property

    Public Property Proposed As IBoilerCombustion
        Get
            Return mobjProposedCombustion
        End Get
        Set(ByVal value As IBoilerCombustion)
            mobjProposedCombustion = value
            RefreshProposed()
        End Set
    End Property
#End Region

#Region "Methods"
    Public Sub RefreshBase()
        RefreshCase(mobjBaseCombustion, BaseFuelFlow, chkBaseOtherHeatRecovery, txtBaseOtherHeatRecoveryFinalTemperature,
                    chkBaseSteamPreheating, txtBaseSteamPreheatingFinalTemperature, lblBaseSteamPreheatingFlowrate,
                    chkBaseEconomizerPreheating, txtBaseEconomizerAirFinalTemperature)
    End Sub

    Public Sub RefreshProposed()
        RefreshCase(mobjProposedCombustion, ProposedFuelFlow, chkProposedOtherHeatRecovery, txtProposedOtherHeatRecoveryFinalTemperature,
                    chkProposedSteamPreheating, txtProposedSteamPreheatingFinalTemperature, lblProposedSteamPreheatingFlowrate,
                    chkProposedEconomizerPreheating, txtProposedEconomizerAirFinalTemperature)
    End Sub

    Private Sub UpdateFormLabels()
        ' Labels and unit symbols are resolved once, in the constructor, so a later language or
        ' unit change is not shown.
        Me.Text = ResourcesUtil.GetString(STR_COMBUSTION_AIR_PREHEAT)
        lblXBase.Text = ResourcesUtil.GetString(STR_BASE_CASE)
        lblXProposed.Text = ResourcesUtil.GetString(STR_PROPOSED_CASE)
        lblXUnit.Text = ResourcesUtil.GetString(STR_UNIT)
        lblXOtherHeatRecovery.Text = ResourcesUtil.GetString(BoilerRoomController.STR_OTHER_HEAT_RECOVERY)
        lblXOtherHeatRecoveryFinalTemperature.Text = ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP)
        lblXSteamPreheating.Text = ResourcesUtil.GetString(BoilerRoomController.STR_STEAM_PREHEATER)
        lblXSteamPreheatingFinalTemperature.Text = ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP)
        lblXSteamPreheatingFlowrate.Text = ResourcesUtil.GetString(BoilerRoomController.STR_FLOW_RATE)
        lblXEconomizerPreheating.Text = ResourcesUtil.GetString(BoilerRoomController.STR_ECONOMISER_AIR_PREHEATING)
        lblXEconomizerAirFinalTemperature.Text = ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP)
        cmdOK.Text = ResourcesUtil.GetString(STR_OK)
        cmdCancel.Text = ResourcesUtil.GetString(STR_CANCEL)
        ' There is one unit label per row, shared by both sides, so base and proposed values are
        ' formatted and parsed in the same unit.
        lblOtherHeatRecoveryFinalTemperatureUnit.Text = Unit(enumCombustionAirFields.OtherHeatRecoveryFinalTemperature).Symbol
        lblSteamPreheatingFinalTemperatureUnit.Text = Unit(enumCombustionAirFields.SteamPreheatingFinalTemperature).Symbol
        lblSteamPreheatingFlowrateUnit.Text = Unit(enumCombustionAirFields.SteamPreheatingFlowrate).Symbol
        lblEconomizerAirFinalTemperatureUnit.Text = Unit(enumCombustionAirFields.EconomizerAirFinalTemperature).Symbol
    End Sub

    ''' <summary>
    ''' The unit a field is shown in: the one the boiler room keeps for it, else its base unit.
    ''' </summary>
    Private Function Unit(ByVal Field As enumCombustionAirFields) As AMeasure.Unit
        Dim objUnit As AMeasure.Unit = Nothing
        ' If the controller is Nothing, or its unit manager is not a BoilerUnitManager, objUnit
        ' stays Nothing and the base units below are used. A manager that returns Nothing for a
        ' field falls back the same way.
        If mobjController IsNot Nothing AndAlso TypeOf mobjController.UnitManager Is BoilerUnitManager Then
            objUnit = CType(mobjController.UnitManager, BoilerUnitManager).GetCombustionUnits(Field)
        End If
        If objUnit Is Nothing Then
            ' The steam flow rate is the only field that is not a temperature, so it alone falls
            ' back to the SteamProduction base unit.
            If Field = enumCombustionAirFields.SteamPreheatingFlowrate Then
                objUnit = SteamProduction.Unit.BaseUnit
            Else
                objUnit = Temperature.Unit.BaseUnit
            End If
        End If
        Return objUnit
    End Function

    Private Sub RefreshCase(ByVal Combustion As IBoilerCombustion, ByVal FuelFlow As MassFlow,
                            ByVal chkOther As CheckBox, ByVal txtOther As TextBox,
                            ByVal chkSteam As CheckBox, ByVal txtSteam As TextBox, ByVal lblSteamFlow As Label,
                            ByVal chkEconomizer As CheckBox, ByVal txtEconomizer As TextBox)
        mboolIsLoading = True
        Dim IsEnabled As Boolean = Combustion IsNot Nothing
        ' The steam flow label is not in this list. It stays enabled on both sides and is only
        ' blanked.
        For Each ctrl As Control In New Control() {chkOther, txtOther, chkSteam, txtSteam, chkEconomizer, txtEconomizer}
            ctrl.Enabled = IsEnabled
        Next
        If IsEnabled Then
            chkOther.Checked = Combustion.IsUsingOtherHeatRecoveryAirPreheating
            txtOther.Text = FormatTemperature(Combustion.OtherHeatRecoveryAirPreheatingFinalTemperature, enumCombustionAirFields.OtherHeatRecoveryFinalTemperature)
            chkSteam.Checked = Combustion.IsUsingSteamAirPreheating
            txtSteam.Text = FormatTemperature(Combustion.SteamAirPreheatingFinalTemperature, enumCombustionAirFields.SteamPreheatingFinalTemperature)
            chkEconomizer.Checked = Combustion.IsUsingEconomizerAirPreheating
            txtEconomizer.Text = FormatTemperature(Combustion.EconomizerAirPreheatingAirTemperature, enumCombustionAirFields.EconomizerAirFinalTemperature)
            lblSteamFlow.Text = ""
            ' The steam flow is worked out only when steam preheating is checked and a fuel flow
            ' was given. In every other case the label stays empty from the line above.
            If Combustion.IsUsingSteamAirPreheating AndAlso FuelFlow IsNot Nothing Then
                Dim objSteamFlow As SteamProduction = BoilerRoomController.CalculateSteamFlowrateForAirPreheater(Combustion, FuelFlow)
                ' The flow is shown to two decimals, while temperatures are shown to one.
                lblSteamFlow.Text = GalviNor.Util.UtilModule.FormatNumber(objSteamFlow.Value(Unit(enumCombustionAirFields.SteamPreheatingFlowrate)), 2)
            End If
        Else
            ' A side with no object is fully cleared. Because the loading flag is still set,
            ' unchecking the boxes does not reach the steam handlers.
            chkOther.Checked = False
            chkSteam.Checked = False
            chkEconomizer.Checked = False
            txtOther.Text = ""
            txtSteam.Text = ""
            txtEconomizer.Text = ""
            lblSteamFlow.Text = ""
        End If
        mboolIsLoading = False
    End Sub

    Private Function FormatTemperature(ByVal Value As Temperature, ByVal Field As enumCombustionAirFields) As String
        ' A missing temperature is shown as an empty box. When read back, ReadTemperature turns
        ' that empty text into the invalid-value marker, not Nothing.
        If Value Is Nothing Then Return ""
        Return GalviNor.Util.UtilModule.FormatNumber(Value.Value(Unit(Field)), 1)
    End Function

    ''' <summary>
    ''' A box that does not hold a number gives the invalid-value marker, as the module's other
    ''' forms do.
    ''' </summary>
    Private Function ReadTemperature(ByVal Text As String, ByVal Field As enumCombustionAirFields) As Temperature
        Dim decValue As Decimal
        ' TryParse uses the current culture. For example, "85" becomes 85 in the field's display
        ' unit, while "" or "abc" fail and become Decimal.MaxValue.
        If Not Decimal.TryParse(Text, decValue) Then decValue = Decimal.MaxValue
        ' The number is taken in the same unit that FormatTemperature displayed, so an unedited
        ' box reads back as the value that was shown, rounded to one decimal.
        Return New Temperature(decValue, Unit(Field))
    End Function

    Private Sub ReadCase(ByVal Combustion As IBoilerCombustion,
                         ByVal chkOther As CheckBox, ByVal txtOther As TextBox,
                         ByVal chkSteam As CheckBox, ByVal txtSteam As TextBox,
                         ByVal chkEconomizer As CheckBox, ByVal txtEconomizer As TextBox)
        ' A side that was handed nothing is skipped, so OK leaves it as Nothing.
        If Combustion Is Nothing Then Exit Sub
        Combustion.IsUsingOtherHeatRecoveryAirPreheating = chkOther.Checked
        Combustion.OtherHeatRecoveryAirPreheatingFinalTemperature = ReadTemperature(txtOther.Text, enumCombustionAirFields.OtherHeatRecoveryFinalTemperature)
        Combustion.IsUsingSteamAirPreheating = chkSteam.Checked
        Combustion.SteamAirPreheatingFinalTemperature = ReadTemperature(txtSteam.Text, enumCombustionAirFields.SteamPreheatingFinalTemperature)
        Combustion.IsUsingEconomizerAirPreheating = chkEconomizer.Checked
        ' Every read sets the economizer selection to AirTemperature, because the box on this form
        ' edits the air temperature.
        Combustion.EconomizerAirPreheatingFinalTemperatureSelected = EconomizerAirPreheatingFinalTemperatureSelection.AirTemperature
        Combustion.EconomizerAirPreheatingAirTemperature = ReadTemperature(txtEconomizer.Text, enumCombustionAirFields.EconomizerAirFinalTemperature)
    End Sub

    Private Sub ReadBase()
        ReadCase(mobjBaseCombustion, chkBaseOtherHeatRecovery, txtBaseOtherHeatRecoveryFinalTemperature,
                 chkBaseSteamPreheating, txtBaseSteamPreheatingFinalTemperature,
                 chkBaseEconomizerPreheating, txtBaseEconomizerAirFinalTemperature)
    End Sub

    Private Sub ReadProposed()
        ReadCase(mobjProposedCombustion, chkProposedOtherHeatRecovery, txtProposedOtherHeatRecoveryFinalTemperature,
                 chkProposedSteamPreheating, txtProposedSteamPreheatingFinalTemperature,
                 chkProposedEconomizerPreheating, txtProposedEconomizerAirFinalTemperature)
    End Sub
#End Region

#Region "Event handlers"
    ''' <summary>
    ''' A change of the steam preheating of a side shows again the steam it takes.
    ''' </summary>
    Private Sub BaseSteam_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles chkBaseSteamPreheating.CheckedChanged, txtBaseSteamPreheatingFinalTemperature.Validated
        ' Without this guard, the CheckedChanged raised while RefreshBase sets the check box would
        ' read the half-written controls back into the object.
        If mboolIsLoading Then Exit Sub
        ' ReadBase writes every box of the base side, not only the steam fields, so edits to the
        ' other boxes reach the object here, before OK is pressed.
        ReadBase()
        ' The refresh after the read recomputes the steam flow label. It also rewrites the text
        ' boxes in their formatted form, for example "85" as FormatNumber shows it to one decimal.
        RefreshBase()
    End Sub

    Private Sub ProposedSteam_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles chkProposedSteamPreheating.CheckedChanged, txtProposedSteamPreheatingFinalTemperature.Validated
        If mboolIsLoading Then Exit Sub
        ReadProposed()
        RefreshProposed()
    End Sub

    ''' <summary>
    ''' Both sides are written back in the same way the steam handlers do. Neither side is checked
    ''' for the invalid-value marker here.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ReadBase()
        ReadProposed()
    End Sub
#End Region

End Class
End Namespace
