' Runs a dialog that lets the user gather heat exchangers into a named stream group, either as a
' new group or by editing the group at GroupIndex in the supplied list. The constructor copies the
' incoming exchangers and keeps only the group names on the same proposed side. FindEnabledModules
' then records which system selections occur, and that bit set decides which module and subsystem
' radio buttons are enabled and wired. RefreshList fills StreamGrid1 with the exchangers of the
' checked subsystem, with display suffixes stripped. cmd_OK_Click reads the checked rows back,
' sets the group's module and system selection, fills SelectedExchangers and, for an existing
' group, renames it, updates membership and sets RecalculateGroup. Callers read Group, Groups,
' SelectedExchangers and RecalculateGroup once the dialog closes.
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Form

Namespace HeatExchange.PinchI
Public Class frmGroupUnmatched

#Region "Constant"
    ''' <summary>
    ''' Resource ids passed to ResourcesUtil.GetString for the localized captions of the module
    ''' radio buttons. The form never shows the numbers themselves, only the text looked up for
    ''' them.
    ''' </summary>
    Private Const STR_BOILER As Integer = 523
    Private Const STR_COMPRESSED_AIR As Integer = 524
    Private Const STR_REFRIGERATION As Integer = 525
    Private Const STR_BOILER_PREHEATER As Integer = 1220
    Private Const STR_FLASHCONDENSER As Integer = 984

    Private Const STR_COMPRESSORS As Integer = 2051
    Private Const STR_HOT_OIL As Integer = 2072

    Private Const STR_OK As Integer = 3604
    Private Const STR_CANCEL As Integer = 3605
    Private Const STR_COOLING_SYSTEM_SMALL As Integer = 3074 '= {cooling system}

    ''' <summary>
    ''' Public resource ids for group captions and subsystem labels, so other code can look up the
    ''' same strings. STR_GROUP also prefixes every generated default group name.
    ''' </summary>
    Public Const STR_GROUP As Integer = 7400
    Public Const STR_FLUE_GAS_ABOVE As Integer = 7401
    Public Const STR_FLUE_GAS_BELOW As Integer = 7402
    Public Const STR_BLOWDOWN_FLASH As Integer = 7403
    Public Const STR_BLOWDOWN_LIQUID As Integer = 7404
    Public Const STR_CONDENSATION As Integer = 7405
    Public Const STR_AIR_SMALL As Integer = 7406
    Public Const STR_OIL_SMALL As Integer = 7407
    Public Const STR_GROUPING_STREAMS As Integer = 7408
    Public Const STR_GROUP_NAME As Integer = 7409
    Public Const STR_MODULE_AND_EQUIPMENT_SELECTION As Integer = 7410
    Private Const STR_DESUPERHEAT As Integer = 7411
#End Region

    'Private Attributes
    Private mintGroupIndex As Integer = -1
    ''' <summary>
    ''' Besides feeding the Exchangers property, cmd_OK_Click searches this list for checked streams
    ''' and, when an existing group is edited, rewrites the GroupName of its entries in place.
    ''' </summary>
    Private marrRefExchangers As New HeatExchanger.ExchangerList                ' List of all exchangers available for grouping
    ''' <summary>
    ''' Starts as a second copy of the constructor's Streams. For a new group it is cut down to
    ''' exchangers with an empty GroupName after FindEnabledModules has run. RefreshList builds the
    ''' grid from it.
    ''' </summary>
    Private mobjLocalExchangers As New HeatExchanger.ExchangerList              ' Local copy of all available exchangers
    ''' <summary>
    ''' Filled by cmd_OK_Click with every reference exchanger whose stripped hot stream name is
    ''' checked in the grid. cmd_Cancel_Click empties it.
    ''' </summary>
    Private marrSelectedExchangers As New HeatExchanger.ExchangerList           ' Output list of selected exchangers
    ''' <summary>
    ''' Used as bit flags. InitializeRadioButtons ORs together every module that has streams, and
    ''' radioModuleChanged later narrows it to a single module. RefreshList's Select Case only
    ''' reacts to a single value.
    ''' </summary>
    Private menumHeatRecoveryModule As Parser.enumHeatRecoveryModule = Parser.enumHeatRecoveryModule.Boiler
    ''' <summary>
    ''' Assigned from the Groups constructor argument. CleanUp, the rename and the RemoveAt in
    ''' cmd_OK_Click all work on that list.
    ''' </summary>
    Private marrGroups As New GroupList

    ''' <summary>
    ''' Replaced twice during construction: first by InitializeGroupName, then, for an existing
    ''' group, by a copy of Groups(GroupIndex). cmd_OK_Click sets its module, system selection and
    ''' members.
    ''' </summary>
    Private mobjGroup As HeatExchange.Stream.StreamGroup = Nothing

    ''' <summary>
    ''' Bit set built by FindEnabledModules and read by the Is…Available checks during construction.
    ''' RefreshList later overwrites it with the single selection of the exchangers it shows.
    ''' </summary>
    Private AvailableSystemSelection As enumSystemSelection = enumSystemSelection.None
    ''' <summary>
    ''' Names of the groups whose SourceModule.IsProposed matches this dialog's side.
    ''' ValidateGroupName rejects any name in this list.
    ''' </summary>
    Private marrGroupNameUsed As New List(Of String)
    ''' <summary>
    ''' Starts at 1 to match the "1" suffix given by InitializeGroupName. GenerateNewGroupName
    ''' increments before use, so the first generated name ends in 2.
    ''' </summary>
    Private intGroupNumber As Integer = 1

    ''' <summary>
    ''' True when the constructor receives a GroupIndex of -1 or lower. It switches RefreshList,
    ''' TextChanged, radioModuleChanged and the radio setup between new and edit mode.
    ''' </summary>
    Private mboolIsNewGroup As Boolean = True
    Private mboolIsLoading As Boolean = True
    Private mboolIsProposed As Boolean
    ''' <summary>
    ''' Set only in cmd_OK_Click while an existing group is edited, and exposed as RecalculateGroup.
    ''' </summary>
    Private mboolGroupCompositionChanged As Boolean = False

    'Public properties
    Public ReadOnly Property Group() As Stream.StreamGroup
        Get
            ' After OK this holds the chosen name, SourceModule, SystemSelection and member
            ' ExchangerList.
            Return mobjGroup
        End Get
    End Property

    Public ReadOnly Property Groups() As GroupList
        Get
            Return marrGroups
        End Get
    End Property

    Public ReadOnly Property Exchangers() As HeatExchanger.ExchangerList
        Get
            Return marrRefExchangers
        End Get
    End Property

    Public ReadOnly Property SelectedExchangers() As HeatExchanger.ExchangerList
        Get
            Return marrSelectedExchangers
        End Get
    End Property

    Public ReadOnly Property ModuleSelection() As Parser.enumHeatRecoveryModule
        Get
            Return menumHeatRecoveryModule
        End Get
    End Property

    ''' <summary>
    ''' True only after OK on an existing group whose checked count differs from its old member
    ''' count, or which holds a member whose name is missing from the old list.
    ''' </summary>
    Public ReadOnly Property RecalculateGroup As Boolean
        Get
            Return mboolGroupCompositionChanged
        End Get
    End Property


    ''' <summary>
    ''' The order of steps matters. Handlers are attached before InitializeGroupName writes
    ''' txtGroupName, so that write already goes through txtGroupName_TextChanged.
    ''' FindEnabledModules must run before the radio and handler setup, because both read
    ''' AvailableSystemSelection.
    ''' </summary>
    Public Sub New(ByVal Streams As HeatExchanger.ExchangerList,
                   ByVal Groups As GroupList,
                   IsProposed As Boolean,
                   Optional ByVal GroupIndex As Integer = -1,
                   Optional ColorTheme As ColorThemeType = ColorThemeType.BABY_BLUE)
        mboolIsLoading = True
        ' This call is required by designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Initialize the form with a list of streams
        marrRefExchangers = New HeatExchanger.ExchangerList(Streams)
        ' Kept separate from marrRefExchangers because the new-group branch below prunes this copy
        ' while the reference list stays complete.
        mobjLocalExchangers = New HeatExchanger.ExchangerList(Streams)
        mboolIsProposed = IsProposed

        'Create the group refering to existing groups
        marrGroupNameUsed.Clear()

        ' Short-lived. InitializeGroupName replaces this object a few lines further down.
        mobjGroup = New HeatExchange.Stream.StreamGroup("", Streams, IsProposed)

        marrGroups = Groups
        ' CleanUp gets the predicate for the opposite side in each case, so the proposed flag
        ' picks which kind of group is filtered out of the list.
        If mboolIsProposed Then
            marrGroups.CleanUp(AddressOf Stream.StreamGroup.IsStreamGroupNotProposed)
        Else
            marrGroups.CleanUp(AddressOf Stream.StreamGroup.IsStreamGroupProposed)
        End If

        ' The default of -1, or any lower value, means a new group. Otherwise the index must be
        ' valid in Groups.
        mintGroupIndex = GroupIndex
        mboolIsNewGroup = GroupIndex <= -1

        ' Collects the names used on this side. A duplicate name only adds a second entry, which
        ' List.Contains in ValidateGroupName ignores.
        For Each objGroup As Stream.StreamGroup In Groups
            If (objGroup.SourceModule.IsProposed = mboolIsProposed) Then marrGroupNameUsed.Add(objGroup.Name)
        Next

        'Initialize field
        FindEnabledModules()
        ' Sets captions, ORs the available modules into menumHeatRecoveryModule, and enables and
        ' checks the radios, but only in new-group mode.
        InitializeRadioButtons()
        UpdateFormLabels()

        'Initialize callbacks
        InitializeEventHandlers()

        ' Gives mobjGroup a default name. For a new group it steps through generated names until
        ' one is not in use.
        InitializeGroupName()

        mboolIsLoading = False

        'Take care of the group exchanger
        If Not (mboolIsNewGroup) Then
            ' A copy of the existing group becomes the working group, so edits stay off the list
            ' entry until cmd_OK_Click writes them back.
            mobjGroup = New HeatExchange.Stream.StreamGroup(Groups(GroupIndex))
            ' LoadGroupInfo shows the group's own members and name. RefreshList then clears the
            ' grid and refills it with every local exchanger of the group's SystemSelection,
            ' ticking the current members.
            LoadGroupInfo(mobjGroup)

            ' The display heat exchanger list is refreshed
            ' once the group name has been confirmed.
            RefreshList()
        Else
            ' Only exchangers without a GroupName stay selectable, so a new group can never take
            ' streams that already belong to another group.
            mobjLocalExchangers.Clear()
            For Each ex In Streams
                Dim exchanger = DirectCast(ex, HeatExchanger.structExchanger)
                If (exchanger.GroupName = "") Then
                    mobjLocalExchangers.Add(exchanger)
                End If
            Next
        End If

        'Configure view
        If (radioBoiler.Checked = True) Then
            radioModuleChanged(radioBoiler, EventArgs.Empty)
        ElseIf (radioCompressedAir.Checked = True) Then
            radioModuleChanged(radioCompressedAir, EventArgs.Empty)
        ElseIf (radioRefrigeration.Checked = True) Then
            radioModuleChanged(radioRefrigeration, EventArgs.Empty)
        End If

        'Change color theme
        ChangeRender(ColorTheme)
    End Sub

    ''' <summary>
    ''' Resets the set to None and ORs in the SystemSelection of each local exchanger for the twelve
    ''' values tested. For example, streams with FluegasAbove and CompressorAir leave exactly those
    ''' two bits. An empty list leaves None.
    ''' </summary>
    Private Sub FindEnabledModules()
        AvailableSystemSelection = enumSystemSelection.None
        For Each exchanger In mobjLocalExchangers
            Dim localExchanger = DirectCast(exchanger, HeatExchanger.structExchanger)

            If localExchanger.SystemSelection = enumSystemSelection.RemainingEnergyOil Then AvailableSystemSelection = AvailableSystemSelection Or enumSystemSelection.RemainingEnergyOil
            If localExchanger.SystemSelection = enumSystemSelection.Condensing Then AvailableSystemSelection = AvailableSystemSelection Or enumSystemSelection.Condensing
            If localExchanger.SystemSelection = enumSystemSelection.Superheated Then AvailableSystemSelection = AvailableSystemSelection Or enumSystemSelection.Superheated
            If localExchanger.SystemSelection = enumSystemSelection.HotOil Then AvailableSystemSelection = AvailableSystemSelection Or enumSystemSelection.HotOil
            If localExchanger.SystemSelection = enumSystemSelection.BlowdownFlash Then AvailableSystemSelection = AvailableSystemSelection Or enumSystemSelection.BlowdownFlash
            If localExchanger.SystemSelection = enumSystemSelection.BlowdownLiquid Then AvailableSystemSelection = AvailableSystemSelection Or enumSystemSelection.BlowdownLiquid
            If localExchanger.SystemSelection = enumSystemSelection.FluegasAbove Then AvailableSystemSelection = AvailableSystemSelection Or enumSystemSelection.FluegasAbove
            If localExchanger.SystemSelection = enumSystemSelection.FlueGasBelow Then AvailableSystemSelection = AvailableSystemSelection Or enumSystemSelection.FlueGasBelow
            If localExchanger.SystemSelection = enumSystemSelection.CompressorAir Then AvailableSystemSelection = AvailableSystemSelection Or enumSystemSelection.CompressorAir
            If localExchanger.SystemSelection = enumSystemSelection.CompressorOil Then AvailableSystemSelection = AvailableSystemSelection Or enumSystemSelection.CompressorOil
            If localExchanger.SystemSelection = enumSystemSelection.BoilerPreheater Then AvailableSystemSelection = AvailableSystemSelection Or enumSystemSelection.BoilerPreheater
            If localExchanger.SystemSelection = enumSystemSelection.FlashCondenser Then AvailableSystemSelection = AvailableSystemSelection Or enumSystemSelection.FlashCondenser
        Next
    End Sub

    ''' <summary>
    ''' Bit test, so it is also true when other module bits are set alongside Boiler. The compressed
    ''' air and refrigeration tests below work the same way.
    ''' </summary>
    Private Function IsBoilerModuleSelected() As Boolean
        Return (((menumHeatRecoveryModule And Parser.enumHeatRecoveryModule.Boiler) = Parser.enumHeatRecoveryModule.Boiler))
    End Function

    Private Function IsCompressedAirModuleSelected() As Boolean
        Return (((menumHeatRecoveryModule And Parser.enumHeatRecoveryModule.CompressedAir) = Parser.enumHeatRecoveryModule.CompressedAir))
    End Function

    Private Function IsRefrigerationModuleSelected() As Boolean
        Return (((menumHeatRecoveryModule And Parser.enumHeatRecoveryModule.Refrigeration) = Parser.enumHeatRecoveryModule.Refrigeration))
    End Function

    Private Delegate Function FilterFunction(ByVal Name As String) As Boolean

    ''' <summary>
    ''' Each suffix remover uses String.Replace, which deletes every occurrence of the resource
    ''' string anywhere in the name, not only at its end.
    ''' </summary>
    Private Function RemoveDesuperHeaterSuffix(ByVal Name As String) As String
        Return Name.Replace(ResourcesUtil.GetString(2078), "")
    End Function

    Private Function RemoveCondensingSuffix(ByVal Name As String) As String
        Return Name.Replace(ResourcesUtil.GetString(2079), "")
    End Function

    Private Function RemoveRemainingEnergyInOilSuffix(ByVal Name As String) As String
        Return Name.Replace(ResourcesUtil.GetString(2076), "")
    End Function

    Private Function IsSuperHeaterAvailable() As Boolean
        Return ((AvailableSystemSelection And enumSystemSelection.Superheated) = enumSystemSelection.Superheated)
    End Function

    Private Function RemoveHotOilSuffix(ByVal Name As String) As String
        ' Removes two different resource strings one after the other, so a name carrying either
        ' form is stripped.
        Return (Name.Replace(ResourcesUtil.GetString(2075), "").Replace(ResourcesUtil.GetString(2076), ""))
    End Function

    Private Function IsHotOilAvailable() As Boolean
        Return ((AvailableSystemSelection And enumSystemSelection.HotOil) = enumSystemSelection.HotOil)
    End Function

    Private Function IsCondensationAvailable() As Boolean
        Return ((AvailableSystemSelection And enumSystemSelection.Condensing) = enumSystemSelection.Condensing)
    End Function

    Private Function IsFlashcondenserAvailable() As Boolean
        Return ((AvailableSystemSelection And enumSystemSelection.FlashCondenser) = enumSystemSelection.FlashCondenser)
    End Function

    Private Function IsBoilerPreheaterAvailable() As Boolean
        Return ((AvailableSystemSelection And enumSystemSelection.BoilerPreheater) = enumSystemSelection.BoilerPreheater)
    End Function

    Private Function RemoveBlowdownFlashSuffix(ByVal Name As String) As String
        Return Name.Replace(ResourcesUtil.GetString(1127), "")
    End Function

    Private Function IsBlowdownFlashAvailable() As Boolean
        Return ((AvailableSystemSelection And enumSystemSelection.BlowdownFlash) = enumSystemSelection.BlowdownFlash)
    End Function

    Private Function RemoveBlowdownLiquidSuffix(ByVal Name As String) As String
        ' Like hot oil, blowdown liquid names can carry either of two resource strings. Both are
        ' removed.
        Return (Name.Replace(ResourcesUtil.GetString(1128), "").Replace(ResourcesUtil.GetString(1131), ""))
    End Function

    Private Function IsBlowdownLiquidAvailable() As Boolean
        Return ((AvailableSystemSelection And enumSystemSelection.BlowdownLiquid) = enumSystemSelection.BlowdownLiquid)
    End Function

    Private Function RemoveFluegasAboveSuffix(ByVal Name As String) As String
        Return Name.Replace(ResourcesUtil.GetString(1137), "")
    End Function

    Private Function IsFlueGasAboveAvailable() As Boolean
        Return ((AvailableSystemSelection And enumSystemSelection.FluegasAbove) = enumSystemSelection.FluegasAbove)
    End Function

    Private Function RemoveFlueGasBelowSuffix(ByVal Name As String) As String
        Return Name.Replace(ResourcesUtil.GetString(1138), "")
    End Function

    Private Function IsFlueGasBelowAvailable() As Boolean
        Return ((AvailableSystemSelection And enumSystemSelection.FlueGasBelow) = enumSystemSelection.FlueGasBelow)
    End Function

    ''' <summary>
    ''' Checks in order of precedence: a name ending with resource 3002, then one ending with 3003,
    ''' has that text replaced. A name containing 3000 is cut at its first occurrence, so a name P1
    ''' followed by that text and anything else becomes P1. Any other name comes back unchanged. The
    ''' tests run on the lower-cased name.
    ''' </summary>
    Private Function RemoveCompressorAirSuffix(ByVal Name As String) As String
        If Name.ToLower.EndsWith(ResourcesUtil.GetString(3002)) Then
            Return Name.Replace(ResourcesUtil.GetString(3002), "")
        ElseIf Name.ToLower.EndsWith(ResourcesUtil.GetString(3003)) Then
            Return Name.Replace(ResourcesUtil.GetString(3003), "")
        ElseIf Name.ToLower.Contains(ResourcesUtil.GetString(3000)) Then
            Return Name.Substring(0, Name.IndexOf(ResourcesUtil.GetString(3000)))
        Else
            Return Name
        End If
    End Function

    Private Function IsCompressorAirAvailable() As Boolean
        Return ((AvailableSystemSelection And enumSystemSelection.CompressorAir) = enumSystemSelection.CompressorAir)
    End Function

    ''' <summary>
    ''' Same three-step rule as RemoveCompressorAirSuffix, kept as its own function for the
    ''' compressor oil selection.
    ''' </summary>
    Private Function RemoveCompressorOilSuffix(ByVal Name As String) As String
        If Name.ToLower.EndsWith(ResourcesUtil.GetString(3002)) Then
            Return Name.Replace(ResourcesUtil.GetString(3002), "")
        ElseIf Name.ToLower.EndsWith(ResourcesUtil.GetString(3003)) Then
            Return Name.Replace(ResourcesUtil.GetString(3003), "")
        ElseIf Name.ToLower.Contains(ResourcesUtil.GetString(3000)) Then
            Return Name.Substring(0, Name.IndexOf(ResourcesUtil.GetString(3000)))
        Else
            Return Name
        End If
    End Function

    Private Function IsCompressorOilAvailable() As Boolean
        Return ((AvailableSystemSelection And enumSystemSelection.CompressorOil) = enumSystemSelection.CompressorOil)
    End Function


    ''' <summary>
    ''' Removes the current selection suffix from the specified name
    ''' </summary>
    ''' <param name="Name">The name of the stream</param>
    ''' <returns>Stream name without the suffix or the specified name is the name is not recognized</returns>
    ''' <remarks></remarks>
    Private Function RemoveSuffix(ByVal Name As String) As String
        ' Keyed on the group's SystemSelection, not on the radios. BoilerPreheater and
        ' FlashCondenser fall to Case Else and keep their names, which matches RefreshList showing
        ' those names unchanged.
        Select Case mobjGroup.SystemSelection
            Case enumSystemSelection.BlowdownFlash
                Return RemoveBlowdownFlashSuffix(Name)

            Case enumSystemSelection.BlowdownLiquid
                Return RemoveBlowdownLiquidSuffix(Name)

            Case enumSystemSelection.FluegasAbove ' Boiler exhaust
                Return RemoveFluegasAboveSuffix(Name)

            Case enumSystemSelection.FlueGasBelow ' Boiler exhaust
                Return RemoveFlueGasBelowSuffix(Name)

            Case enumSystemSelection.CompressorAir ' Compressors air
                Return RemoveCompressorAirSuffix(Name)

            Case enumSystemSelection.CompressorOil ' Compressors oil
                Return RemoveCompressorOilSuffix(Name)

            Case enumSystemSelection.Superheated ' Desuperheat
                Return RemoveDesuperHeaterSuffix(Name)

            Case enumSystemSelection.HotOil ' Hot oil
                Return RemoveHotOilSuffix(Name)

            Case enumSystemSelection.Condensing ' Condensation
                Return RemoveCondensingSuffix(Name)

            Case Else
                Return Name
        End Select
    End Function

    ''' <summary>
    ''' Only an exact single module matches. A combined flag value gives an empty string.
    ''' </summary>
    Private Function ModuleSelectionToString(ByVal Selection As Parser.enumHeatRecoveryModule) As String
        Select Case Selection
            Case Parser.enumHeatRecoveryModule.Boiler
                Return ResourcesUtil.GetString(STR_BOILER)

            Case Parser.enumHeatRecoveryModule.CompressedAir
                Return ResourcesUtil.GetString(STR_COMPRESSED_AIR)

            Case Parser.enumHeatRecoveryModule.Refrigeration
                Return ResourcesUtil.GetString(STR_REFRIGERATION)

            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Increments before formatting, so successive calls give the STR_GROUP text followed by 2, 3
    ''' and so on.
    ''' </summary>
    Private Function GenerateNewGroupName() As String
        intGroupNumber += 1
        Return ResourcesUtil.GetString(STR_GROUP) & intGroupNumber.ToString
    End Function

    ''' <summary>
    ''' With Group1 and Group2 already in use, the loop rejects the suffix 1, generates 2 (also in
    ''' use) and then 3, which is free. For an existing group the name stays at the default until
    ''' LoadGroupInfo writes the real one.
    ''' </summary>
    Private Sub InitializeGroupName()
        mobjGroup = New HeatExchange.Stream.StreamGroup(ResourcesUtil.GetString(STR_GROUP) & "1", mboolIsProposed)

        If mboolIsNewGroup Then
            While Not (ValidateGroupName(mobjGroup.Name))
                mobjGroup.Name = GenerateNewGroupName()
            End While
        End If

        txtGroupName.Text = mobjGroup.Name
    End Sub

    ''' <summary>
    ''' All captions are set before any Enabled or Checked state, because radioModuleChanged later
    ''' identifies a module by comparing the sender's caption with these strings.
    ''' </summary>
    Private Sub InitializeRadioButtons()
        radioBoiler.Text = ModuleSelectionToString(Parser.enumHeatRecoveryModule.Boiler)
        radioCompressedAir.Text = ModuleSelectionToString(Parser.enumHeatRecoveryModule.CompressedAir)
        radioRefrigeration.Text = ModuleSelectionToString(Parser.enumHeatRecoveryModule.Refrigeration)
        radioFluegasAbove.Text = ResourcesUtil.GetString(STR_FLUE_GAS_ABOVE)
        radioFluegasBelow.Text = ResourcesUtil.GetString(STR_FLUE_GAS_BELOW)
        radioBlowdownFlash.Text = ResourcesUtil.GetString(STR_BLOWDOWN_FLASH)
        radioBlowdownLiquid.Text = ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID)
        radioBoilerPreheater.Text = ResourcesUtil.GetString(STR_BOILER_PREHEATER)
        radioFlashCondenser.Text = ResourcesUtil.GetString(STR_FLASHCONDENSER)
        radioCompressorAir.Text = ResourcesUtil.GetString(STR_COMPRESSORS) & " (" & ResourcesUtil.GetString(STR_AIR_SMALL) & ")"
        radioCompressorOil.Text = ResourcesUtil.GetString(STR_COMPRESSORS) & " (" & ResourcesUtil.GetString(STR_OIL_SMALL) & ")"
        radioSuperheater.Text = ResourcesUtil.GetString(STR_DESUPERHEAT)
        radioHotOil.Text = ResourcesUtil.GetString(STR_HOT_OIL)
        radioCondensation.Text = ResourcesUtil.GetString(STR_CONDENSATION)


        'Make  modules avalable according to the module selection and the number of
        'streams that can be grouped
        menumHeatRecoveryModule = Parser.enumHeatRecoveryModule.None

        ' Maps subsystem bits to module bits. For example, FlueGasBelow together with HotOil gives
        ' Boiler Or Refrigeration. The preheater and flash condenser bits do not turn on the
        ' Boiler module by themselves.
        If ((IsBlowdownFlashAvailable()) Or (IsBlowdownLiquidAvailable()) Or (IsFlueGasAboveAvailable()) Or (IsFlueGasBelowAvailable())) Then
            menumHeatRecoveryModule = menumHeatRecoveryModule Or Parser.enumHeatRecoveryModule.Boiler
        End If

        If (IsCompressorAirAvailable() Or IsCompressorOilAvailable()) Then
            menumHeatRecoveryModule = menumHeatRecoveryModule Or Parser.enumHeatRecoveryModule.CompressedAir
        End If

        If (IsSuperHeaterAvailable() Or IsHotOilAvailable() Or IsCondensationAvailable()) Then
            menumHeatRecoveryModule = menumHeatRecoveryModule Or Parser.enumHeatRecoveryModule.Refrigeration
        End If

        ' Configuration for the boiler section
        If (IsBoilerModuleSelected() And mboolIsNewGroup) Then
            radioBoiler.Enabled = True
            radioFluegasAbove.Enabled = IsFlueGasAboveAvailable()
            radioFluegasBelow.Enabled = IsFlueGasBelowAvailable()
            radioBlowdownFlash.Enabled = IsBlowdownFlashAvailable()
            radioBlowdownLiquid.Enabled = IsBlowdownLiquidAvailable()
            radioBoilerPreheater.Enabled = IsBoilerPreheaterAvailable()
            radioFlashCondenser.Enabled = IsFlashcondenserAvailable()

            ' Only enable the subsystems present
            ' settin that will pick the first subsystem which
            ' is enabled
            radioBoiler.Checked = True

            ' Pick the selection that is enabled
            If (AvailableSystemSelection = enumSystemSelection.FluegasAbove) Then
                radioFluegasAbove.Checked = True
            ElseIf (AvailableSystemSelection = enumSystemSelection.FlueGasBelow) Then
                radioFluegasBelow.Checked = True
            Else
                radioBlowdownFlash.Checked = True
            End If
        Else
            radioBoiler.Enabled = False
        End If

        ' Configuration for the compresessed air section
        If (IsCompressedAirModuleSelected() And mboolIsNewGroup) Then
            radioCompressedAir.Enabled = True
            radioCompressorAir.Enabled = IsCompressorAirAvailable()
            radioCompressorOil.Enabled = IsCompressorOilAvailable()

            ' Checked only when compressed air is the sole module available.
            If (menumHeatRecoveryModule = Parser.enumHeatRecoveryModule.CompressedAir) Then radioCompressedAir.Checked = True

            ' Decides by the numeric enum value rather than by a bit test. When compressor air
            ' streams exist they are preferred over oil.
            If (CInt(menumHeatRecoveryModule) >= CInt(Parser.enumHeatRecoveryModule.CompressedAir)) Then
                If (IsCompressorAirAvailable()) Then
                    radioCompressorAir.Checked = True
                Else
                    radioCompressorOil.Checked = True
                End If
            End If
        Else
            radioCompressedAir.Enabled = False
        End If

        ' Configuration for the refrigeration
        If (IsRefrigerationModuleSelected() And mboolIsNewGroup) Then
            radioRefrigeration.Enabled = True
            radioSuperheater.Enabled = IsSuperHeaterAvailable()
            radioHotOil.Enabled = IsHotOilAvailable()
            radioCondensation.Enabled = IsCondensationAvailable()

            ' The module radio is checked only when refrigeration is the only module available.
            ' The subsystem is then picked in the order superheater, hot oil, condensation.
            If (menumHeatRecoveryModule = Parser.enumHeatRecoveryModule.Refrigeration) Then
                radioRefrigeration.Checked = True
                If (IsSuperHeaterAvailable()) Then
                    radioSuperheater.Checked = True
                ElseIf (IsHotOilAvailable()) Then
                    radioHotOil.Checked = True
                Else
                    radioCondensation.Checked = True
                End If
            End If
        Else
            ' When refrigeration is not offered, its radio and the superheater and hot oil radios
            ' are disabled.
            radioRefrigeration.Enabled = False
            radioSuperheater.Enabled = False
            radioHotOil.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' RefreshList takes no parameters. Visual Basic's relaxed delegate conversion lets it serve as
    ''' a Click handler. Subsystem radios are wired only when that subsystem has streams, so
    ''' clicking any other radio leaves the grid unchanged.
    ''' </summary>
    Private Sub InitializeEventHandlers()
        AddHandler txtGroupName.TextChanged, AddressOf txtGroupName_TextChanged
        AddHandler radioBoiler.Click, AddressOf radioModuleChanged
        AddHandler radioCompressedAir.Click, AddressOf radioModuleChanged
        AddHandler radioRefrigeration.Click, AddressOf radioModuleChanged

        AddHandler cmdNOTOK.Click, AddressOf cmd_OK_Click
        AddHandler cmdNOTCancel.Click, AddressOf cmd_Cancel_Click

        If (IsFlashcondenserAvailable()) Then AddHandler radioFlashCondenser.Click, AddressOf RefreshList
        If (IsBoilerPreheaterAvailable()) Then AddHandler radioBoilerPreheater.Click, AddressOf RefreshList
        If (IsBlowdownFlashAvailable()) Then AddHandler radioBlowdownFlash.Click, AddressOf RefreshList
        If (IsBlowdownLiquidAvailable()) Then AddHandler radioBlowdownLiquid.Click, AddressOf RefreshList
        If (IsFlueGasAboveAvailable()) Then AddHandler radioFluegasAbove.Click, AddressOf RefreshList
        If (IsFlueGasBelowAvailable()) Then AddHandler radioFluegasBelow.Click, AddressOf RefreshList
        If (IsCompressorAirAvailable()) Then AddHandler radioCompressorAir.Click, AddressOf RefreshList
        If (IsCompressorOilAvailable()) Then AddHandler radioCompressorOil.Click, AddressOf RefreshList
        If (IsSuperHeaterAvailable()) Then AddHandler radioSuperheater.Click, AddressOf RefreshList
        If (IsHotOilAvailable()) Then AddHandler radioHotOil.Click, AddressOf RefreshList
        If (IsCondensationAvailable()) Then AddHandler radioCondensation.Click, AddressOf RefreshList
    End Sub

    ''' <summary>
    ''' Uses List.Contains with default string equality, so the check is exact and case-sensitive: a
    ''' name differing only by letter case counts as unused.
    ''' </summary>
    Private Function ValidateGroupName(ByVal Name As String) As Boolean
        Return Not (marrGroupNameUsed.Contains(Name))
    End Function

    ''' <summary>
    ''' Rebuilds StreamGrid1 from mobjLocalExchangers without changing the stored exchangers. Each
    ''' row gets a HotStreamName with its suffix stripped, the same form cmd_OK_Click rebuilds when
    ''' it matches checked rows.
    ''' </summary>
    Private Sub RefreshList()
        mboolIsLoading = True

        StreamGrid1.ClearList()

        ' New group: each exchanger is tested against each checked subsystem radio, added
        ' unselected with its suffix stripped, and AvailableSystemSelection is narrowed to that
        ' subsystem.
        If (mboolIsNewGroup) Then
            ' If the module value is still a combination of flags, no case matches and the grid
            ' stays empty. The constructor's call to radioModuleChanged narrows it first.
            Select Case menumHeatRecoveryModule
                Case Parser.enumHeatRecoveryModule.Boiler
                    ' Add all the exchanger that are boiler exchangers
                    ' Update the list if the group mode is enabled.
                    For Each ex In mobjLocalExchangers
                        Dim Exchanger = DirectCast(ex, HeatExchanger.structExchanger)
                        If (radioFluegasAbove.Checked = True) Then
                            If (Exchanger.SystemSelection = enumSystemSelection.FluegasAbove) Then
                                AvailableSystemSelection = enumSystemSelection.FluegasAbove
                                Exchanger.Selected = False
                                Exchanger.HotStreamName = RemoveFluegasAboveSuffix(Exchanger.HotStreamName)
                                StreamGrid1.AddStream(Exchanger)
                            End If
                        End If
                        If (radioFluegasBelow.Checked = True) Then
                            If (Exchanger.SystemSelection = enumSystemSelection.FlueGasBelow) Then
                                AvailableSystemSelection = enumSystemSelection.FlueGasBelow
                                Exchanger.Selected = False
                                Exchanger.HotStreamName = RemoveFlueGasBelowSuffix(Exchanger.HotStreamName)
                                StreamGrid1.AddStream(Exchanger)
                            End If
                        End If
                        If (radioBlowdownFlash.Checked = True) Then
                            If (Exchanger.SystemSelection = enumSystemSelection.BlowdownFlash) Then
                                AvailableSystemSelection = enumSystemSelection.BlowdownFlash
                                Exchanger.Selected = False
                                Exchanger.HotStreamName = RemoveBlowdownFlashSuffix(Exchanger.HotStreamName)
                                StreamGrid1.AddStream(Exchanger)
                            End If
                        End If
                        If (radioBlowdownLiquid.Checked = True) Then
                            If (Exchanger.SystemSelection = enumSystemSelection.BlowdownLiquid) Then
                                AvailableSystemSelection = enumSystemSelection.BlowdownLiquid
                                Exchanger.Selected = False
                                Exchanger.HotStreamName = RemoveBlowdownLiquidSuffix(Exchanger.HotStreamName)
                                StreamGrid1.AddStream(Exchanger)
                            End If
                        End If
                        If (radioBoilerPreheater.Checked = True) Then
                            If (Exchanger.SystemSelection = enumSystemSelection.BoilerPreheater) Then
                                AvailableSystemSelection = enumSystemSelection.BoilerPreheater
                                Exchanger.Selected = False
                                ' Preheater and flash condenser names are shown exactly as stored,
                                ' with no suffix removed.
                                Exchanger.HotStreamName = Exchanger.HotStreamName
                                StreamGrid1.AddStream(Exchanger)
                            End If
                        End If
                        If (radioFlashCondenser.Checked = True) Then
                            If (Exchanger.SystemSelection = enumSystemSelection.FlashCondenser) Then
                                AvailableSystemSelection = enumSystemSelection.FlashCondenser
                                Exchanger.Selected = False
                                Exchanger.HotStreamName = Exchanger.HotStreamName
                                StreamGrid1.AddStream(Exchanger)
                            End If
                        End If
                    Next

                Case Parser.enumHeatRecoveryModule.CompressedAir
                    For Each ex In mobjLocalExchangers
                        Dim Exchanger = DirectCast(ex, HeatExchanger.structExchanger)
                        If (radioCompressorAir.Checked = True) Then
                            If (Exchanger.SystemSelection = enumSystemSelection.CompressorAir) Then
                                AvailableSystemSelection = enumSystemSelection.CompressorAir
                                Exchanger.Selected = False
                                Exchanger.HotStreamName = RemoveCompressorAirSuffix(Exchanger.HotStreamName)
                                StreamGrid1.AddStream(Exchanger)
                            End If
                        End If
                        If (radioCompressorOil.Checked = True) Then
                            If (Exchanger.SystemSelection = enumSystemSelection.CompressorOil) Then
                                AvailableSystemSelection = enumSystemSelection.CompressorOil
                                Exchanger.Selected = False
                                Exchanger.HotStreamName = RemoveCompressorOilSuffix(Exchanger.HotStreamName)
                                StreamGrid1.AddStream(Exchanger)
                            End If
                        End If
                    Next

                Case Parser.enumHeatRecoveryModule.Refrigeration
                    For Each ex In mobjLocalExchangers
                        Dim Exchanger = DirectCast(ex, HeatExchanger.structExchanger)
                        If (radioSuperheater.Checked = True) Then
                            If (Exchanger.SystemSelection = enumSystemSelection.Superheated) Then
                                AvailableSystemSelection = enumSystemSelection.Superheated
                                Exchanger.Selected = False
                                Exchanger.HotStreamName = RemoveDesuperHeaterSuffix(Exchanger.HotStreamName)
                                StreamGrid1.AddStream(Exchanger)
                            End If
                        End If
                        If (radioHotOil.Checked = True) Then
                            If (Exchanger.SystemSelection = enumSystemSelection.HotOil) Then
                                AvailableSystemSelection = enumSystemSelection.HotOil
                                Exchanger.Selected = False
                                Exchanger.HotStreamName = RemoveHotOilSuffix(Exchanger.HotStreamName)
                                StreamGrid1.AddStream(Exchanger)
                            End If
                        End If
                        If (radioCondensation.Checked = True) Then
                            If (Exchanger.SystemSelection = enumSystemSelection.Condensing) Then
                                AvailableSystemSelection = enumSystemSelection.Condensing
                                Exchanger.Selected = False
                                Exchanger.HotStreamName = RemoveCondensingSuffix(Exchanger.HotStreamName)
                                StreamGrid1.AddStream(Exchanger)
                            End If
                        End If
                    Next

            End Select
        Else
            ' Edit mode: the local list was not pruned, so every exchanger with the group's
            ' SystemSelection is listed. Those whose GroupName equals the group's name start
            ' ticked, and streams from other groups appear unticked.
            For Each ex In mobjLocalExchangers
                Dim Exchanger = DirectCast(ex, HeatExchanger.structExchanger)
                If (Exchanger.SystemSelection = mobjGroup.SystemSelection) Then
                    If (Exchanger.GroupName = mobjGroup.Name) Then
                        Exchanger.Selected = True
                    Else
                        Exchanger.Selected = False
                    End If

                    Exchanger.HotStreamName = RemoveSuffix(Exchanger.HotStreamName)
                    StreamGrid1.AddStream(Exchanger)
                End If
            Next
        End If

        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Updates the names of the labels and other controls on the form that have
    ''' a need to change
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateFormLabels()
        ' Localized title, label, frame and button captions, all taken from the resource ids
        ' above.
        Me.Text = ResourcesUtil.GetString(STR_GROUPING_STREAMS)
        lblXGroupName.Text = ResourcesUtil.GetString(STR_GROUP_NAME)
        GroupEquipmentType.Text = ResourcesUtil.GetString(STR_MODULE_AND_EQUIPMENT_SELECTION)

        cmdNOTOK.Text = ResourcesUtil.GetString(STR_OK)
        cmdNOTCancel.Text = ResourcesUtil.GetString(STR_CANCEL)
    End Sub

    ''' <summary>
    ''' Sets the window background first, then lets ColorTheme.ApplyThemeTo style the form's
    ''' controls for the chosen theme.
    ''' </summary>
    Private Sub ChangeRender(ByVal ColorTheme As ColorThemeType)
        Me.BackColor = Global.GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)
        Global.GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me, ColorTheme)
    End Sub

    ''' <summary>
    ''' Writing txtGroupName raises TextChanged, which in edit mode copies the name into
    ''' mobjGroup.Name unconditionally.
    ''' </summary>
    Private Sub LoadGroupInfo(ByVal SelectedGroup As HeatExchange.Stream.StreamGroup)
        mboolIsLoading = True

        StreamGrid1.ClearList()

        ' Display the group name
        txtGroupName.Text = SelectedGroup.Name

        ' Add the exchanger
        Dim Exchanger = New HeatExchanger.structExchanger
        If Not (SelectedGroup Is Nothing) Then

            ' Add heat exchanger to the grid
            StreamGrid1.ClearList()

            ' Extracted equipment should be for a module, otherwise
            ' exchanger name should be the extracted equipment's name.
            SwitchExchangerName(SelectedGroup.ExchangerList)

            For Each ex In SelectedGroup.ExchangerList
                Dim newExchanger = DirectCast(ex, HeatExchanger.structExchanger)
                StreamGrid1.AddStream(newExchanger)
            Next
            StreamGrid1.Refresh()
            ' The second swap restores the original names in SelectedGroup.ExchangerList.
            SwitchExchangerName(SelectedGroup.ExchangerList)
        End If

        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Reads each entry by index, swaps ExchangerName with ExtractedEquipmentName, and stores the
    ''' entry back at the same index so the list itself holds the swapped pair. Calling it twice
    ''' restores the original names.
    ''' </summary>
    Private Sub SwitchExchangerName(ByVal Exchangers As HeatExchanger.ExchangerList)
        Dim strTemp As String
        Dim exchanger As HeatExchanger.structExchanger
        For index As Integer = 0 To Exchangers.Count - 1
            'Swap the exchanger name and the extracted equipment name
            exchanger = Exchangers(index)

            strTemp = exchanger.ExchangerName
            exchanger.ExchangerName = exchanger.ExtractedEquipmentName
            exchanger.ExtractedEquipmentName = strTemp

            Exchangers(index) = exchanger
        Next
    End Sub

    ''' <summary>
    ''' The loop does not stop at a hit, so a copy of the last group on this side with an exactly
    ''' equal name is returned. If no group matches, the result is Nothing.
    ''' </summary>
    Private Function FindGroup(ByVal Name As String) As Stream.StreamGroup
        Dim foundGroup As Stream.StreamGroup = Nothing
        For Each exgroup As Stream.StreamGroup In marrGroups
            If (exgroup.Name.Equals(Name) And exgroup.SourceModule.IsProposed = mboolIsProposed) Then
                foundGroup = New Stream.StreamGroup(exgroup)
            End If
        Next

        Return foundGroup
    End Function


    ''' <summary>
    ''' For a new group, a typed name that is already in use is not copied, so mobjGroup keeps the
    ''' last accepted name. In edit mode any text is taken.
    ''' </summary>
    Private Sub txtGroupName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Group name is new or it is currently in use
        If (ValidateGroupName(txtGroupName.Text)) Or Not (mboolIsNewGroup) Then mobjGroup.Name = txtGroupName.Text
    End Sub

    ''' <summary>
    ''' Identifies the module by the sender's caption through late binding on sender.text. Clicking
    ''' the module that is already active does nothing, and in edit mode the module cannot change.
    ''' </summary>
    Private Sub radioModuleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not (mboolIsNewGroup) Then Exit Sub
        Select Case sender.text
            Case ModuleSelectionToString(Parser.enumHeatRecoveryModule.Boiler)
                If (menumHeatRecoveryModule <> Parser.enumHeatRecoveryModule.Boiler) Then
                    ' Change the value of the heat recovery module selection
                    menumHeatRecoveryModule = Parser.enumHeatRecoveryModule.Boiler
                    GroupBoiler.Enabled = True
                    GroupCompressedAir.Enabled = False
                    GroupRefrigeration.Enabled = False
                    RefreshList()
                End If
            Case ModuleSelectionToString(Parser.enumHeatRecoveryModule.CompressedAir)
                If (menumHeatRecoveryModule <> Parser.enumHeatRecoveryModule.CompressedAir) Then
                    ' Change the value of the heat recovery module selection
                    menumHeatRecoveryModule = Parser.enumHeatRecoveryModule.CompressedAir
                    GroupBoiler.Enabled = False
                    GroupCompressedAir.Enabled = True
                    GroupRefrigeration.Enabled = False
                    RefreshList()
                End If
            Case ModuleSelectionToString(Parser.enumHeatRecoveryModule.Refrigeration)
                If (menumHeatRecoveryModule <> Parser.enumHeatRecoveryModule.Refrigeration) Then
                    ' Change the value of the heat recovery module selection
                    menumHeatRecoveryModule = Parser.enumHeatRecoveryModule.Refrigeration
                    GroupBoiler.Enabled = False
                    GroupCompressedAir.Enabled = False
                    GroupRefrigeration.Enabled = True
                    RefreshList()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Fills the grid once more when the form loads, after construction has set up the radios and
    ''' the module.
    ''' </summary>
    Private Sub frmGroupUnmatched_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Show the list of available streams
        RefreshList()
    End Sub

    ''' <summary>
    ''' The order matters here: the member list and SystemSelection are reset first, because
    ''' RemoveSuffix in the loop below strips names according to the newly chosen SystemSelection.
    ''' </summary>
    Private Sub cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim SelectedStreamName As String = ""
        Dim SelectedOPStreamName As String = ""
        Dim Changed As Boolean = False

        ' Reset the selected exchanger list
        marrSelectedExchangers.Clear()

        ' Removed the extracted exchanger from the group.
        mobjGroup.ExchangerList.Clear()

        ' Update the group name
        If (radioBoiler.Checked = True) Then
            ' Boiler is written explicitly while the other branches reuse menumHeatRecoveryModule.
            ' All three keep the IsProposed flag of the current SourceModule.
            mobjGroup.SourceModule = New Parser.structModuleSelection(Parser.enumHeatRecoveryModule.Boiler, mobjGroup.SourceModule.IsProposed)

            If (radioBlowdownFlash.Checked) Then
                mobjGroup.SystemSelection = enumSystemSelection.BlowdownFlash
            ElseIf (radioBlowdownLiquid.Checked) Then
                mobjGroup.SystemSelection = enumSystemSelection.BlowdownLiquid
            ElseIf (radioFluegasAbove.Checked) Then
                mobjGroup.SystemSelection = enumSystemSelection.FluegasAbove
            ElseIf (radioFluegasBelow.Checked) Then
                mobjGroup.SystemSelection = enumSystemSelection.FlueGasBelow
            ElseIf (radioBoilerPreheater.Checked) Then
                mobjGroup.SystemSelection = enumSystemSelection.BoilerPreheater
            ElseIf (radioFlashCondenser.Checked) Then
                mobjGroup.SystemSelection = enumSystemSelection.FlashCondenser
            End If
        ElseIf (radioCompressedAir.Checked = True) Then
            mobjGroup.SourceModule = New Parser.structModuleSelection(menumHeatRecoveryModule, mobjGroup.SourceModule.IsProposed)

            If (radioCompressorAir.Checked = True) Then
                mobjGroup.SystemSelection = enumSystemSelection.CompressorAir
            End If
            If (radioCompressorOil.Checked = True) Then
                mobjGroup.SystemSelection = enumSystemSelection.CompressorOil
            End If
        ElseIf (radioRefrigeration.Checked = True) Then
            mobjGroup.SourceModule = New Parser.structModuleSelection(menumHeatRecoveryModule, mobjGroup.SourceModule.IsProposed)
            If (radioHotOil.Checked) Then
                mobjGroup.SystemSelection = enumSystemSelection.HotOil
            ElseIf (radioSuperheater.Checked) Then
                mobjGroup.SystemSelection = enumSystemSelection.Superheated
            ElseIf (radioCondensation.Checked) Then
                mobjGroup.SystemSelection = enumSystemSelection.Condensing
            End If
        End If

        ' The selection made by the user is applied
        ' to the list of exchangers
        Dim RefExchanger As HeatExchanger.structExchanger
        Dim ExchangerIndex As Integer = -1

        ' Find every exchangers that are part of the group.
        ' Add only exchangers that are part of the selection.
        For Each ex In marrRefExchangers
            Dim CurrentExchanger = CType(ex, HeatExchanger.structExchanger)
            SelectedStreamName = RemoveSuffix(CurrentExchanger.HotStreamName)

            If (StreamGrid1.IsStreamSelected(SelectedStreamName)) Then
                ' Get the exchanger from the unmatched list
                CurrentExchanger.GroupName = mobjGroup.Name
                mobjGroup.ExchangerList.Add(CurrentExchanger)

                'Set the extracted exchanger in mobjGroup
                mobjGroup.Exchanger = New HeatExchanger.structExchanger(CurrentExchanger)

                marrSelectedExchangers.Add(CurrentExchanger)
            End If
        Next

        'Take care of exchanger change
        If (mintGroupIndex > -1) Then
            ' Counts as renamed when the new name differs from the GroupName stored on the edited
            ' group's own Exchanger.
            Changed = Not (mobjGroup.Name = marrGroups(mintGroupIndex).Exchanger.GroupName)

            ' Old members {A,B} with new members {A,C} give the same count, but C is not found, so
            ' the flag is set. The same members in a different order leave it false. A different
            ' count sets it directly.
            If (marrGroups(mintGroupIndex).ExchangerList.Count = StreamGrid1.CountSelected) Then
                For Each ex In mobjGroup.ExchangerList
                    If (marrGroups(mintGroupIndex).ExchangerList.IndexOf(CType(ex, HeatExchanger.structExchanger).ExchangerName) = -1) Then mboolGroupCompositionChanged = True
                Next
            Else
                mboolGroupCompositionChanged = True
            End If

            ' Rename the extracted stream when the name has changed
            If (Changed) Then
                ' Each entry is read, changed and stored back, so the group's Exchanger, its Name
                ' and every member's GroupName carry the new name.
                RefExchanger = marrGroups(mintGroupIndex).Exchanger
                RefExchanger.IsExtractedExchanger = True
                RefExchanger.ChangeGroupName(mobjGroup.Name)
                marrGroups(mintGroupIndex).Exchanger = RefExchanger
                marrGroups(mintGroupIndex).Name = mobjGroup.Name
                For j As Integer = 0 To marrGroups(mintGroupIndex).ExchangerList.Count - 1
                    RefExchanger = marrGroups(mintGroupIndex).ExchangerList(j)
                    RefExchanger.GroupName = mobjGroup.Name
                    marrGroups(mintGroupIndex).ExchangerList(j) = RefExchanger
                Next
            End If

            ' Compare the content with the content in the group
            ' if they are different then replace the information in
            ' the group
            If mboolGroupCompositionChanged = True Then

                'Take care of exchangers that are no longer part of the group
                For i As Integer = 0 To marrRefExchangers.Count - 1
                    ' Reference entries already tagged with this group's name either stay in,
                    ' being marked selected and extracted and updated in the member list, or, if
                    ' unticked, lose their GroupName and are removed from the member list.
                    If (marrRefExchangers(i).GroupName = mobjGroup.Name) Then
                        SelectedStreamName = RemoveSuffix(marrRefExchangers(i).HotStreamName)

                        If (StreamGrid1.IsStreamSelected(SelectedStreamName)) Then
                            RefExchanger = marrRefExchangers(i)
                            RefExchanger.Selected = True
                            RefExchanger.IsExtractedExchanger = True
                            RefExchanger.GroupName = mobjGroup.Name
                            marrRefExchangers(i) = RefExchanger

                            ExchangerIndex = mobjGroup.ExchangerList.IndexOf(RefExchanger.ExchangerName)
                            If (ExchangerIndex > -1) Then
                                mobjGroup.ExchangerList(ExchangerIndex) = New HeatExchanger.structExchanger(RefExchanger)
                            Else
                                mobjGroup.ExchangerList.Add(New HeatExchanger.structExchanger(RefExchanger))
                            End If
                        Else
                            RefExchanger = marrRefExchangers(i)
                            RefExchanger.Selected = True
                            RefExchanger.IsExtractedExchanger = True
                            RefExchanger.GroupName = ""
                            marrRefExchangers(i) = RefExchanger

                            ExchangerIndex = mobjGroup.ExchangerList.IndexOf(RefExchanger.ExchangerName)
                            If (ExchangerIndex > -1) Then
                                mobjGroup.ExchangerList.RemoveAt(ExchangerIndex)
                            End If
                        End If
                    End If
                Next

                'Take care of the modified exchangers in ExchangerGroup
                For Each Row As XPTable.Models.Row In StreamGrid1.StreamsGrid1.TableModel.Rows
                    ' Rebuilds the full hot stream name of each ticked row by appending the
                    ' group's Suffix. For BlowdownLiquid and HotOil the Suffix holds two
                    ' alternatives split at "|": a Suffix of a|b gives row text plus a, and row
                    ' text plus b.
                    If (Row.Cells(0).Checked) Then
                        Dim switchPosition As Integer
                        If (mobjGroup.SystemSelection = enumSystemSelection.BlowdownLiquid) Or
                            (mobjGroup.SystemSelection = enumSystemSelection.HotOil) Then
                            switchPosition = mobjGroup.Suffix.IndexOf("|")
                            If (switchPosition > -1) Then
                                SelectedStreamName = Row.Cells(1).Text & mobjGroup.Suffix.Substring(0, switchPosition)
                                SelectedOPStreamName = Row.Cells(1).Text & mobjGroup.Suffix.Substring(switchPosition + 1)
                            End If
                        Else
                            SelectedStreamName = Row.Cells(1).Text & mobjGroup.Suffix
                        End If
                        ExchangerIndex = -1
                        ' Linear search for the first reference entry with the rebuilt name. Only
                        ' BlowdownLiquid also tries the second alternative.
                        For index As Integer = 0 To marrRefExchangers.Count - 1
                            If (marrRefExchangers(index).HotStreamName = SelectedStreamName) Then
                                ExchangerIndex = index
                                Exit For
                            End If

                            If (mobjGroup.SystemSelection = enumSystemSelection.BlowdownLiquid) Then
                                If (marrRefExchangers(index).HotStreamName = SelectedOPStreamName) Then
                                    ExchangerIndex = index
                                    Exit For
                                End If
                            End If
                        Next
                        If (ExchangerIndex > -1) Then
                            RefExchanger = marrRefExchangers(ExchangerIndex)
                            RefExchanger.GroupName = mobjGroup.Name
                            marrRefExchangers(ExchangerIndex) = RefExchanger
                        End If
                    End If
                Next Row

                ' A group left with no members is removed from Groups, and the caller sees the
                ' shortened list.
                If (mobjGroup.ExchangerList.Count = 0) Then
                    marrGroups.RemoveAt(mintGroupIndex)
                End If
            End If
        End If

        ' Setting DialogResult to OK tells the caller to read Group, Groups and
        ' SelectedExchangers.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub cmd_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Emptying the selection means a caller that reads SelectedExchangers after cancel
        ' receives no exchangers.
        marrSelectedExchangers.Clear()
        Close()
    End Sub

End Class
End Namespace
