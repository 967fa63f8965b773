' Shows and edits the cooling settings of one compressor stage (cooling type and cooling system)
' side by side for the base and the proposed model, and sends each user change back through the
' CompressionController. The constructor builds working Compressor objects, has each model's Room
' calculate their results, and takes the stage stored under the stage index. RefreshBaseObject and
' RefreshProposedObject later reload that stage from the model's equipment list, then fix control
' state, selections and the cooling system list. A combo change goes SomethingChanged, then
' ValidateCombobox, then the compressor, then UpdateEquipment. Two flags keep this from looping:
' mboolIsDisplaying makes SomethingChanged ignore selections set by code, and
' mboolSomethingChanging makes RefreshForm skip while a user edit is being sent.
Imports System.Windows.Forms
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Model

Namespace Compression
Partial Public Class ucCompressorStage
    Implements BaseFramework.View.IForm

#Region "Constant"

    ''' <summary>
    ''' Resource ids passed to ResourcesUtil.GetString to build the stage title in RefreshForm;
    ''' STR_COMPRESSOR_STAGE is public so other code can use the same id.
    ''' </summary>
    Const STR_INTERCOOLER As Integer = 987
    Const STR_AFTERCOOLER As Integer = 988
    Const STR_OIL_COOLER As Integer = 2062
    Public Const STR_COMPRESSOR_STAGE As Integer = 3001

    ''' <summary>
    ''' Resource ids for the label and button captions set in UpdateFormLabels.
    ''' </summary>
    Const STR_COOLING_TYPE As Integer = 3501
    Const STR_EDIT_DOTS As Integer = 3504
    Const STR_COOLING_SYSTEM_NAME As Integer = 3700
#End Region

#Region "Membres privées"

    ''' <summary>
    ''' Stage shown on each side. It is Nothing when that side has no compressor or its results have
    ''' no stage at mintStageIndex, and UpdateControlStatus then disables that side. These fields
    ''' are public, so outside code can replace them without any refresh of the controls.
    ''' </summary>
    Public mobjBaseStage As CompressorStage
    Public mobjProposedStage As CompressorStage
    ''' <summary>
    ''' Source of both models, the cooling system lists, the warning dialogs and UpdateEquipment;
    ''' every model write in this control goes through it.
    ''' </summary>
    Private mobjController As CompressionController
    ''' <summary>
    ''' Working compressors. SomethingChanged writes the edited stage into them, and a new
    ''' Compressor built from them is what the controller receives.
    ''' </summary>
    Private mobjBaseCompressor As Compressor = Nothing
    Private mobjProposedCompressor As Compressor = Nothing
    ''' <summary>
    ''' Key of the shown stage. -2 titles the row with the oil cooler text and -1 with the
    ''' aftercooler text; -1 is also the only index whose cooling type lists offer None. Any other
    ''' value is shown as a numbered intercooler stage.
    ''' </summary>
    Private mintStageIndex As Integer
    ''' <summary>
    ''' True while code sets a combo selection, so that the SelectedIndexChanged this raises is
    ''' dropped by SomethingChanged. Outside callers can hold it through SomethingChangedDiagram and
    ''' SomethingChangedDiagramDone.
    ''' </summary>
    Private mboolIsDisplaying As Boolean = False
    ''' <summary>
    ''' True while SomethingChanged sends a user edit to the controller; RefreshForm returns at once
    ''' while it is set.
    ''' </summary>
    Private mboolSomethingChanging As Boolean = False
    ''' <summary>
    ''' Left positions used by Display to place each control; the Margin properties below read and
    ''' write them.
    ''' </summary>
    Private mintMarginStageName As Integer
    Private mintMarginCoolingTypeLabel As Integer
    Private mintMarginBaseCoolingType As Integer
    Private mintMarginProposedCoolingType As Integer
    Private mintMarginCoolingSystemLabel As Integer
    Private mintMarginBaseCoolingSystem As Integer
    Private mintMarginProposedCoolingSystem As Integer
    Private mintMarginBaseLoupe As Integer
    Private mintMarginproposedLoupe As Integer

#End Region

#Region "Constructor"

    Public Sub New()
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        mintMarginStageName = lbStageName.Left
        mintMarginCoolingTypeLabel = lbCoolingType.Left
        mintMarginBaseCoolingType = cboBaseCoolingType.Left
        mintMarginProposedCoolingType = cboProposedCoolingType.Left
        mintMarginCoolingSystemLabel = lbCoolingSystemName.Left
        mintMarginBaseCoolingSystem = cboBaseCoolingSystem.Left
        mintMarginProposedCoolingSystem = cboProposedCoolingSystem.Left
        mintMarginBaseLoupe = cmdBaseShowCoolingSystem.Left
        mintMarginproposedLoupe = cmdProposedShowCoolingSystem.Left
    End Sub

    ''' <summary>
    ''' Constructor, pass model in parameter to initialize
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByRef Control As CompressionController, ByVal BaseCompressor As Compressor, ByVal ProposedCompressor As Compressor, ByVal StageIndex As Integer)
        ' Runs the designer setup and margin capture before any model work.
        Me.New()
        mobjController = Control
        If Not BaseCompressor Is Nothing Then
            ' The control keeps a new Compressor built from the argument, not the caller's
            ' instance.
            mobjBaseCompressor = New Compressor(BaseCompressor, True)
        End If
        If Not mobjBaseCompressor Is Nothing Then
            ' The base model's Room calculates this compressor by name, and the stage is taken
            ' from those results by key. A missing key leaves mobjBaseStage Nothing.
            mobjBaseCompressor.CompressorResults = mobjController.ModelBase.Room.CalculateEquipment(mobjBaseCompressor.Name, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)
            If CType(mobjBaseCompressor.CompressorResults.CompressorStage, SortedList(Of Integer, CompressorStage)).ContainsKey(StageIndex) Then
                mobjBaseStage = CType(mobjBaseCompressor.CompressorResults.CompressorStage, SortedList(Of Integer, CompressorStage))(StageIndex)
            End If
        End If

        If Not ProposedCompressor Is Nothing Then
            mobjProposedCompressor = New Compressor(ProposedCompressor, True)
        End If
        If Not mobjProposedCompressor Is Nothing Then
            ' Same as the base side, but calculated in the proposed model's Room.
            mobjProposedCompressor.CompressorResults = mobjController.ModelProposed.Room.CalculateEquipment(mobjProposedCompressor.Name, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)
            If CType(mobjProposedCompressor.CompressorResults.CompressorStage, SortedList(Of Integer, CompressorStage)).ContainsKey(StageIndex) Then
                mobjProposedStage = CType(mobjProposedCompressor.CompressorResults.CompressorStage, SortedList(Of Integer, CompressorStage))(StageIndex)
            End If
        End If

        ' Stored before init, which reads it to decide whether None is offered.
        mintStageIndex = StageIndex

        ' Handlers are attached first, then init fills the cooling type lists. Only then do the
        ' refreshes select items, because the selected strings must already be among the items.
        AddEventHandlers()
        init()
        ' The refreshes replace the compressors built above with ones built from each model's
        ' equipment list, and reload the stages from those.
        RefreshBaseObject()
        RefreshProposedObject()

        ' The background follows the controller's current color theme.
        ChangeRender(mobjController.ColorTheme())
    End Sub
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Callers receive a new CompressorStage built from the held stage, not the field itself.
    ''' </summary>
    Public Function GetBaseStage() As CompressorStage
        Return (New CompressorStage(mobjBaseStage, True))
    End Function

    Public Function GetProposedStage() As CompressorStage
        Return (New CompressorStage(mobjProposedStage, True))
    End Function

    ''' <summary>
    ''' Only stores the stage. Nothing is redrawn or sent to the controller until a later refresh or
    ''' edit.
    ''' </summary>
    Public Sub SetBaseStage(ByVal CompressorStage As CompressorStage)
        mobjBaseStage = New CompressorStage(CompressorStage, True)
    End Sub

    Public Sub SetProposedStage(ByVal CompressorStage As CompressorStage)
        mobjProposedStage = New CompressorStage(CompressorStage, True)
    End Sub

#End Region

#Region "Properties"


    ''' <summary>
    ''' Each margin setter stores its value and calls Display, which re-places every control, not
    ''' just the one named.
    ''' </summary>
    <System.ComponentModel.Description("Distance entre le côté gauche et le nom du stage"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property MarginStageName() As Integer
        Get
            Return mintMarginStageName
        End Get
        Set(ByVal Value As Integer)
            mintMarginStageName = Value
            Display()
        End Set
    End Property

    <System.ComponentModel.Description("Distance entre le côté gauche et le label Cooling type"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property MarginCoolingTypeLabel() As Integer
        Get
            Return mintMarginCoolingTypeLabel
        End Get
        Set(ByVal Value As Integer)
            mintMarginCoolingTypeLabel = Value
            Display()
        End Set
    End Property

    <System.ComponentModel.Description("Distance entre le côté gauche et le Base Cooling type"), _
   System.ComponentModel.Category("Look and feel")> _
    Public Property MarginBaseCoolingType() As Integer
        Get
            Return mintMarginBaseCoolingType
        End Get
        Set(ByVal Value As Integer)
            mintMarginBaseCoolingType = Value
            Display()
        End Set
    End Property

    <System.ComponentModel.Description("Distance entre le côté gauche et le proposed Cooling type"), _
 System.ComponentModel.Category("Look and feel")> _
    Public Property MarginproposedCoolingType() As Integer
        Get
            Return mintMarginProposedCoolingType
        End Get
        Set(ByVal Value As Integer)
            mintMarginProposedCoolingType = Value
            Display()
        End Set
    End Property

    <System.ComponentModel.Description("Distance entre le côté gauche et le Cooling system label"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property MarginCoolingSystemLabel() As Integer
        Get
            Return mintMarginCoolingSystemLabel
        End Get
        Set(ByVal Value As Integer)
            mintMarginCoolingSystemLabel = Value
            Display()
        End Set
    End Property

    <System.ComponentModel.Description("Distance entre le côté gauche et le Base Cooling system"), _
  System.ComponentModel.Category("Look and feel")> _
    Public Property MarginBaseCoolingSystem() As Integer
        Get
            Return mintMarginBaseCoolingSystem
        End Get
        Set(ByVal Value As Integer)
            mintMarginBaseCoolingSystem = Value
            Display()
        End Set
    End Property

    <System.ComponentModel.Description("Distance entre le côté gauche et le proposed Cooling system"), _
  System.ComponentModel.Category("Look and feel")> _
    Public Property MarginProposedCoolingSystem() As Integer
        Get
            Return mintMarginProposedCoolingSystem
        End Get
        Set(ByVal Value As Integer)
            mintMarginProposedCoolingSystem = Value
            Display()
        End Set
    End Property

    <System.ComponentModel.Description("Distance entre le côté gauche et la Base loupe"), _
  System.ComponentModel.Category("Look and feel")> _
    Public Property MarginBaseLoupe() As Integer
        Get
            Return mintMarginBaseLoupe
        End Get
        Set(ByVal Value As Integer)
            mintMarginBaseLoupe = Value
            Display()
        End Set
    End Property

    <System.ComponentModel.Description("Distance entre le côté gauche et la proposed loupe"), _
  System.ComponentModel.Category("Look and feel")> _
    Public Property MarginProposedLoupe() As Integer
        Get
            Return mintMarginproposedLoupe
        End Get
        Set(ByVal Value As Integer)
            mintMarginproposedLoupe = Value
            Display()
        End Set
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Fills both cooling type combos with the strings from Parser.CompressorCoolingToString, the
    ''' same function RefreshForm uses to pick SelectedItem, so the selections match by text.
    ''' Example: stage index -1 gets None, Air and Water; stage index 2 gets Air and Water only.
    ''' </summary>
    Private Sub init()
        cboBaseCoolingType.Items.Clear()
        If mintStageIndex.Equals(-1) Then
            cboBaseCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.None))
        End If
        cboBaseCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.Air))
        cboBaseCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.Water))
        AdjustDropDownWidth(cboBaseCoolingType)

        cboProposedCoolingType.Items.Clear()
        If mintStageIndex.Equals(-1) Then
            cboProposedCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.None))
        End If
        cboProposedCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.Air))
        cboProposedCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.Water))
        AdjustDropDownWidth(cboProposedCoolingType)
    End Sub

    ''' <summary>
    ''' Refresh control values with the model data
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm
        Dim UseBase As Boolean = False

        ' A user edit is being sent; redrawing now would reset the combos the user just changed.
        If mboolSomethingChanging Then Exit Sub

        ' Title example: index -2 shows the oil cooler text alone, and index 3 shows the
        ' intercooler text, then the compressor stage text, then "3".
        Select Case mintStageIndex
            Case -2
                lbStageName.Text = ResourcesUtil.GetString(STR_OIL_COOLER, LanguageSelection.Current)
            Case -1
                lbStageName.Text = ResourcesUtil.GetString(STR_AFTERCOOLER, LanguageSelection.Current)
            Case Else
                lbStageName.Text = ResourcesUtil.GetString(STR_INTERCOOLER, LanguageSelection.Current) & ResourcesUtil.GetString(STR_COMPRESSOR_STAGE, LanguageSelection.Current) & mintStageIndex.ToString
        End Select

        If Not mobjBaseStage Is Nothing Then
            ' The flag is held only while these selections are set, so SomethingChanged does not
            ' treat them as user edits.
            mboolIsDisplaying = True
            cboBaseCoolingType.SelectedItem = Parser.CompressorCoolingToString(mobjBaseStage.CoolingType)
            ' An empty system name selects the resource 903 entry. ValidateCombobox maps that
            ' entry back to an empty name, so the two stay paired both ways.
            If IsNullOrEmptyString(mobjBaseStage.CoolingSystemName) Then
                cboBaseCoolingSystem.SelectedItem = ResourcesUtil.GetString(903, LanguageSelection.Current)
            Else
                cboBaseCoolingSystem.SelectedItem = mobjBaseStage.CoolingSystemName
            End If
            mboolIsDisplaying = False
        End If

        If Not mobjProposedStage Is Nothing Then
            mboolIsDisplaying = True
            cboProposedCoolingType.SelectedItem = Parser.CompressorCoolingToString(mobjProposedStage.CoolingType)
            If IsNullOrEmptyString(mobjProposedStage.CoolingSystemName) Then
                cboProposedCoolingSystem.SelectedItem = ResourcesUtil.GetString(903, LanguageSelection.Current)
            Else
                cboProposedCoolingSystem.SelectedItem = mobjProposedStage.CoolingSystemName
            End If
            mboolIsDisplaying = False
        End If

        UpdateFormLabels()
    End Sub


    ''' <summary>
    ''' The base side is looked up by the base compressor's name, or by the proposed one's when
    ''' there is no base compressor. That way a compressor known on only one side is still searched
    ''' for in the base model.
    ''' </summary>
    Public Sub RefreshBaseObject()
        If MyBase.IsDisposed Then Exit Sub

        Dim LookForName As String = ""
        If Not mobjBaseCompressor Is Nothing Then
            LookForName = mobjBaseCompressor.Name
        ElseIf Not mobjProposedCompressor Is Nothing Then
            LookForName = mobjProposedCompressor.Name
        End If

        Dim obj As BaseEquipment = mobjController.ModelBase.Equipments.Find(LookForName)
        ' Find may return Nothing or a non-compressor; TypeOf is False for both, and the base side
        ' is then cleared and disabled.
        If TypeOf (obj) Is Compressor Then
            mobjBaseCompressor = New Compressor(obj)

            ' The stage is read from the results held by the model's equipment. A missing key
            ' clears the side rather than keeping the older stage.
            If CType(mobjBaseCompressor.CompressorResults.CompressorStage, SortedList(Of Integer, CompressorStage)).ContainsKey(mintStageIndex) Then
                mobjBaseStage = CType(mobjBaseCompressor.CompressorResults.CompressorStage, SortedList(Of Integer, CompressorStage))(mintStageIndex)
            Else
                mobjBaseStage = Nothing
            End If
            ' Runs before RefreshForm so disabled sides have their selection cleared first.
            ' RefreshCoolingSystemList then rebuilds the system items and selects the name again,
            ' because RefreshForm could only select names already in the old list.
            UpdateControlStatus()

            If Not mboolSomethingChanging Then RefreshForm()
            RefreshCoolingSystemList(False)
        Else
            mobjBaseCompressor = Nothing
            mobjBaseStage = Nothing
            UpdateControlStatus()
        End If

    End Sub

    ''' <summary>
    ''' Same as RefreshBaseObject for the proposed model, falling back to the base compressor's
    ''' name.
    ''' </summary>
    Public Sub RefreshProposedObject()
        If MyBase.IsDisposed Then Exit Sub

        Dim LookForName As String = ""
        If Not mobjProposedCompressor Is Nothing Then
            LookForName = mobjProposedCompressor.Name
        ElseIf Not mobjBaseCompressor Is Nothing Then
            LookForName = mobjBaseCompressor.Name
        End If

        Dim obj As BaseEquipment = mobjController.ModelProposed.Equipments.Find(LookForName)
        If TypeOf (obj) Is Compressor Then
            mobjProposedCompressor = New Compressor(obj)

            If CType(mobjProposedCompressor.CompressorResults.CompressorStage, SortedList(Of Integer, CompressorStage)).ContainsKey(mintStageIndex) Then
                mobjProposedStage = CType(mobjProposedCompressor.CompressorResults.CompressorStage, SortedList(Of Integer, CompressorStage))(mintStageIndex)
            Else
                mobjProposedStage = Nothing
            End If
            UpdateControlStatus()

            If Not mboolSomethingChanging Then RefreshForm()
            RefreshCoolingSystemList(True)
        Else
            mobjProposedCompressor = Nothing
            mobjProposedStage = Nothing
            UpdateControlStatus()
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds one side's system combo. Items are the resource 902 entry, then the resource 903
    ''' entry, then the controller's list for the stage's cooling type. Example: a list of "A" and
    ''' "B" gives four items with "A" at index 2. The stage's name is then selected under
    ''' mboolIsDisplaying.
    ''' </summary>
    Private Sub RefreshCoolingSystemList(ByVal IsProposed As Boolean)
        Dim SystemList As New List(Of String)

        If Not IsProposed Then
            'BASE
            If mobjBaseStage Is Nothing Then Exit Sub

            SystemList = mobjController.GenerateCompressorStage_CoolingSystemList(mobjBaseStage.CoolingType, False)

            cboBaseCoolingSystem.Items.Clear()
            cboBaseCoolingSystem.Items.Add(ResourcesUtil.GetString(902, LanguageSelection.Current))
            cboBaseCoolingSystem.Items.Add(ResourcesUtil.GetString(903, LanguageSelection.Current))

            For Each item As String In SystemList
                cboBaseCoolingSystem.Items.Add(item)
            Next
            AdjustDropDownWidth(cboBaseCoolingSystem)

            mboolIsDisplaying = True
            If IsNullOrEmptyString(mobjBaseStage.CoolingSystemName) Then
                cboBaseCoolingSystem.SelectedItem = ResourcesUtil.GetString(903, LanguageSelection.Current)
            Else
                cboBaseCoolingSystem.SelectedItem = mobjBaseStage.CoolingSystemName
            End If
            mboolIsDisplaying = False
        Else
            'PROPOSED
            If mobjProposedStage Is Nothing Then Exit Sub

            SystemList = mobjController.GenerateCompressorStage_CoolingSystemList(mobjProposedStage.CoolingType, True)
            cboProposedCoolingSystem.Items.Clear()
            cboProposedCoolingSystem.Items.Add(ResourcesUtil.GetString(902, LanguageSelection.Current))
            cboProposedCoolingSystem.Items.Add(ResourcesUtil.GetString(903, LanguageSelection.Current))
            For Each item As String In SystemList
                cboProposedCoolingSystem.Items.Add(item)
            Next
            AdjustDropDownWidth(cboProposedCoolingSystem)
            mboolIsDisplaying = True
            If IsNullOrEmptyString(mobjProposedStage.CoolingSystemName) Then
                cboProposedCoolingSystem.SelectedItem = ResourcesUtil.GetString(903, LanguageSelection.Current)
            Else
                cboProposedCoolingSystem.SelectedItem = mobjProposedStage.CoolingSystemName
            End If
            mboolIsDisplaying = False
        End If
    End Sub

    ''' <summary>
    ''' Moves each control to its margin and keeps its Top. The edit button is right-aligned to the
    ''' loupe button: Left 300 and Width 24 for the loupe with Width 60 for edit gives edit a Left
    ''' of 264. The two share a spot because UpdateControlStatus shows only one of them per side.
    ''' </summary>
    Private Sub Display()
        lbStageName.Location = New Point(mintMarginStageName, lbStageName.Top)
        lbCoolingType.Location = New Point(mintMarginCoolingTypeLabel, lbCoolingType.Top)
        cboBaseCoolingType.Location = New Point(mintMarginBaseCoolingType, cboBaseCoolingType.Top)
        cboProposedCoolingType.Location = New Point(mintMarginProposedCoolingType, cboProposedCoolingType.Top)

        lbCoolingSystemName.Location = New Point(mintMarginCoolingSystemLabel, lbCoolingSystemName.Top)
        cboBaseCoolingSystem.Location = New Point(mintMarginBaseCoolingSystem, cboBaseCoolingSystem.Top)
        cboProposedCoolingSystem.Location = New Point(mintMarginProposedCoolingSystem, cboProposedCoolingSystem.Top)

        cmdBaseShowCoolingSystem.Location = New Point(mintMarginBaseLoupe, cmdBaseShowCoolingSystem.Top)
        cmdProposedShowCoolingSystem.Location = New Point(mintMarginproposedLoupe, cmdProposedShowCoolingSystem.Top)

        cmdBaseEdit.Location = New Point(cmdBaseShowCoolingSystem.Left + cmdBaseShowCoolingSystem.Width - cmdBaseEdit.Width, cmdBaseEdit.Top)
        cmdProposedEdit.Location = New Point(cmdProposedShowCoolingSystem.Left + cmdProposedShowCoolingSystem.Width - cmdProposedEdit.Width, cmdProposedEdit.Top)
    End Sub

    ''' <summary>
    ''' Enables each side only when it has a stage, then shows either the edit button or the
    ''' show-system button. A stage with a system name gets the show button, and a stage without a
    ''' name on a present compressor gets the edit button. With no stage, the combo text decides:
    ''' the 903 entry, the 902 entry or empty text shows edit, and anything else shows the button.
    ''' </summary>
    Private Sub UpdateControlStatus()
        Dim isEnabled As Boolean = False
        'BASE
        If mobjBaseStage Is Nothing Then
            isEnabled = False
            ' Clearing the selection raises SelectedIndexChanged. SomethingChanged returns early
            ' because the side named by the sender's Tag has no stage.
            cboBaseCoolingType.SelectedIndex = -1
            cboBaseCoolingSystem.SelectedIndex = -1
        Else
            isEnabled = True
        End If
        cboBaseCoolingSystem.Enabled = isEnabled

        cboBaseCoolingType.Enabled = isEnabled
        cmdBaseEdit.Enabled = isEnabled
        cmdBaseShowCoolingSystem.Enabled = isEnabled

        If Not mobjBaseStage Is Nothing AndAlso Not IsNullOrEmptyString(mobjBaseStage.CoolingSystemName) Then
            cmdBaseEdit.Visible = False
            cmdBaseShowCoolingSystem.Visible = True
        ElseIf Not mobjBaseCompressor Is Nothing AndAlso Not mobjBaseStage Is Nothing AndAlso IsNullOrEmptyString(mobjBaseStage.CoolingSystemName) Then
            cmdBaseEdit.Visible = True
            cmdBaseShowCoolingSystem.Visible = False
        ElseIf cboBaseCoolingSystem.Text = ResourcesUtil.GetString(903, LanguageSelection.Current) Or IsNullOrEmptyString(cboBaseCoolingSystem.Text) Or cboBaseCoolingSystem.Text = ResourcesUtil.GetString(902, LanguageSelection.Current) Then
            cmdBaseShowCoolingSystem.Visible = False
            cmdBaseEdit.Visible = True
        Else
            cmdBaseEdit.Visible = False
            cmdBaseShowCoolingSystem.Visible = True
        End If

        'PROPOSED
        If mobjProposedStage Is Nothing Then
            isEnabled = False
            cboProposedCoolingType.SelectedIndex = -1
            cboProposedCoolingSystem.SelectedIndex = -1
        Else
            isEnabled = True
        End If
        cboProposedCoolingSystem.Enabled = isEnabled

        cboProposedCoolingType.Enabled = isEnabled
        cmdProposedEdit.Enabled = isEnabled
        cmdProposedShowCoolingSystem.Enabled = isEnabled

        If Not mobjProposedStage Is Nothing AndAlso Not IsNullOrEmptyString(mobjProposedStage.CoolingSystemName) Then
            cmdProposedEdit.Visible = False
            cmdProposedShowCoolingSystem.Visible = True
        ElseIf Not mobjProposedCompressor Is Nothing AndAlso Not mobjProposedStage Is Nothing AndAlso IsNullOrEmptyString(mobjProposedStage.CoolingSystemName) Then
            cmdProposedEdit.Visible = True
            cmdProposedShowCoolingSystem.Visible = False
        ElseIf cboProposedCoolingSystem.Text = ResourcesUtil.GetString(903, LanguageSelection.Current) Or IsNullOrEmptyString(cboProposedCoolingSystem.Text) Or cboProposedCoolingSystem.Text = ResourcesUtil.GetString(902, LanguageSelection.Current) Then
            cmdProposedShowCoolingSystem.Visible = False
            cmdProposedEdit.Visible = True
        Else
            cmdProposedEdit.Visible = False
            cmdProposedShowCoolingSystem.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Captions come from the current language each time RefreshForm runs, so a language change
    ''' shows on the next refresh.
    ''' </summary>
    Private Sub UpdateFormLabels()
        lbCoolingType.Text = ResourcesUtil.GetString(STR_COOLING_TYPE, LanguageSelection.Current)
        lbCoolingSystemName.Text = ResourcesUtil.GetString(STR_COOLING_SYSTEM_NAME, LanguageSelection.Current)

        cmdBaseEdit.Text = ResourcesUtil.GetString(STR_EDIT_DOTS, LanguageSelection.Current)

        cmdProposedEdit.Text = ResourcesUtil.GetString(STR_EDIT_DOTS, LanguageSelection.Current)

    End Sub

#End Region

#Region "Appearance"

    ''' <summary>
    ''' Only the control's own background is set; child controls keep their colors.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As Util.Form.ColorThemeType)
        Me.BackColor = Util.Form.ColorTheme.WindowColor(Theme)
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Outside callers wrap a change in SomethingChangedDiagram and SomethingChangedDiagramDone so
    ''' combo events between them are ignored. Any refresh that runs in between clears the flag
    ''' itself, which ends the suppression early.
    ''' </summary>
    Public Sub SomethingChangedDiagram()
        mboolIsDisplaying = True
    End Sub

    Public Sub SomethingChangedDiagramDone()
        mboolIsDisplaying = False
    End Sub

    ''' <summary>
    ''' The side is chosen by the sender's Tag: "base" means base, and any other Tag means proposed.
    ''' ValidateCombobox changes the stage in place, and the stage is put back into the compressor.
    ''' Then a new Compressor built from it goes to UpdateEquipment, whose second argument says
    ''' whether it is the proposed model.
    ''' </summary>
    Private Sub SomethingChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplaying Then Exit Sub
        If mobjBaseStage Is Nothing AndAlso mobjProposedStage Is Nothing Then Exit Sub

        If TypeOf (sender) Is Control Then
            If CType(sender, Control).Tag = "base" Then
                If mobjBaseStage Is Nothing Then Exit Sub
                ' Keeps RefreshForm from overwriting the combos if the controller's update leads
                ' back into a refresh before this handler ends.
                mboolSomethingChanging = True
                ValidateCombobox(sender)
                ' The stage was read from CompressorResults.CompressorStage but is written into
                ' the compressor's own CompressorStage. Only an existing key is replaced; no stage
                ' is ever added here.
                If mobjBaseCompressor.CompressorStage.ContainsKey(mintStageIndex) Then
                    mobjBaseCompressor.CompressorStage(mintStageIndex) = mobjBaseStage
                End If
                mobjController.UpdateEquipment(New Compressor(mobjBaseCompressor, True), False, True)
                mboolSomethingChanging = False
            Else
                If mobjProposedStage Is Nothing Then Exit Sub
                mboolSomethingChanging = True
                ValidateCombobox(sender)
                If mobjProposedCompressor.CompressorStage.ContainsKey(mintStageIndex) Then
                    mobjProposedCompressor.CompressorStage(mintStageIndex) = mobjProposedStage
                End If
                mobjController.UpdateEquipment(New Compressor(mobjProposedCompressor, True), True, True)
                mboolSomethingChanging = False
            End If
        End If
    End Sub

    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem))

    End Sub

    ''' <summary>
    ''' Applies one combo change to the stage. The type combo's text is always parsed into
    ''' CoolingType first, even when the system combo fired, and the old type is kept as a string
    ''' for undo. A type change is checked against the stage's cooling system, and only if that
    ''' passes, against the compressor's centralized aftercooler. For the warning dialogs, 0
    ''' restores the old type, 1 clears the conflicting name, and any other result keeps the new
    ''' type.
    ''' </summary>
    Private Sub ValidateCombobox(ByVal sender As Object)
        Dim CoolingBckup As String
        If TypeOf (sender) Is ComboBox Then
            Dim cb As ComboBox = CType(sender, ComboBox)
            Dim IsDone As Boolean = False
            Dim InputSelected As New StructInput
            If cb.Tag = "base" Then
                CoolingBckup = Parser.CompressorCoolingToString(mobjBaseStage.CoolingType)
                mobjBaseStage.CoolingType = Parser.ParseCompressorCooling(cboBaseCoolingType.Text)


                If sender.Equals(cboBaseCoolingType) Then
                    If Not mobjController.IsCoolingTypeValidForCoolingSystem(mobjBaseStage, mobjController.ModelBase) Then
                        Select Case mobjController.ShowCoolingTypeWarningBoxForCoolingSystem(mobjBaseStage, mintStageIndex)
                            Case 0 ' cancel 
                                mobjBaseStage.CoolingType = Parser.ParseCompressorCooling(CoolingBckup)
                                ' The undo selection is made under mboolIsDisplaying so it does
                                ' not start a second SomethingChanged.
                                mboolIsDisplaying = True
                                cboBaseCoolingType.SelectedItem = CoolingBckup
                                mboolIsDisplaying = False
                            Case 1 ' revert system
                                mobjBaseStage.CoolingSystemName = ""
                        End Select
                    Else
                        If Not mobjController.IsCoolingTypeValidForCentralizedAftercooler(mobjBaseStage, mintStageIndex, mobjBaseCompressor.CentralizedAftercoolerName) Then
                            Select Case mobjController.ShowCoolingTypeWarningBoxForCentralizedAftercooler(mobjBaseStage, mobjBaseCompressor.CentralizedAftercoolerName())
                                Case 0 ' cancel 
                                    mobjBaseStage.CoolingType = Parser.ParseCompressorCooling(CoolingBckup)
                                    mboolIsDisplaying = True
                                    cboBaseCoolingType.SelectedItem = CoolingBckup
                                    mboolIsDisplaying = False
                                Case 1 ' revert CentralizedAftercoolerName
                                    mobjBaseCompressor.CentralizedAftercoolerName = ""
                            End Select
                        End If
                    End If
                ElseIf sender.Equals(cboBaseCoolingSystem) Then
                    ' Matching is done on the entry texts: the 903 entry clears the name, the 902
                    ' entry asks the controller for a new cooling system, and any other text is
                    ' taken as the system name.
                    Select Case cboBaseCoolingSystem.SelectedItem
                        Case ResourcesUtil.GetString(903, LanguageSelection.Current)
                            mobjBaseStage.CoolingSystemName = ""
                        Case ResourcesUtil.GetString(902, LanguageSelection.Current)
                            ' For Air stages the new system is passed to SetCoolingSystemToDirect.
                            ' Its name is written to the stages in the block after these branches.
                            InputSelected = NewCoolingSystem()
                            If mobjBaseStage.CoolingType = Parser.enumCoolingType.Air Then
                                mobjController.SetCoolingSystemToDirect(InputSelected.Name, False)
                            End If
                        Case Else
                            mobjBaseStage.CoolingSystemName = cboBaseCoolingSystem.Text
                    End Select
                End If
            Else
                CoolingBckup = Parser.CompressorCoolingToString(mobjProposedStage.CoolingType)
                mobjProposedStage.CoolingType = Parser.ParseCompressorCooling(cboProposedCoolingType.Text)

                If sender.Equals(cboProposedCoolingType) Then
                    If Not mobjController.IsCoolingTypeValidForCoolingSystem(mobjProposedStage, mobjController.ModelProposed) Then
                        Select Case mobjController.ShowCoolingTypeWarningBoxForCoolingSystem(mobjProposedStage, mintStageIndex)
                            Case 0 ' cancel 
                                mobjProposedStage.CoolingType = Parser.ParseCompressorCooling(CoolingBckup)
                                mboolIsDisplaying = True
                                cboProposedCoolingType.SelectedItem = CoolingBckup
                                mboolIsDisplaying = False
                            Case 1 ' revert system
                                mobjProposedStage.CoolingSystemName = ""
                        End Select
                    Else
                        If Not mobjController.IsCoolingTypeValidForCentralizedAftercooler(mobjProposedStage, mintStageIndex, mobjProposedCompressor.CentralizedAftercoolerName) Then
                            Select Case mobjController.ShowCoolingTypeWarningBoxForCentralizedAftercooler(mobjProposedStage, mobjProposedCompressor.CentralizedAftercoolerName)
                                Case 0 ' cancel 
                                    mobjProposedStage.CoolingType = Parser.ParseCompressorCooling(CoolingBckup)
                                    mboolIsDisplaying = True
                                    cboProposedCoolingType.SelectedItem = CoolingBckup
                                    mboolIsDisplaying = False
                                Case 1 ' revert CentralizedAftercoolerName
                                    mobjProposedCompressor.CentralizedAftercoolerName = ""
                            End Select
                        End If
                    End If
                ElseIf sender.Equals(cboProposedCoolingSystem) Then
                    ' Same mapping of entries as on the base side, applied to the proposed stage.
                    Select Case cboProposedCoolingSystem.SelectedItem
                        Case ResourcesUtil.GetString(903, LanguageSelection.Current)
                            mobjProposedStage.CoolingSystemName = ""
                        Case ResourcesUtil.GetString(902, LanguageSelection.Current)
                            InputSelected = NewCoolingSystem()
                            If mobjProposedStage.CoolingType = Parser.enumCoolingType.Air Then
                                mobjController.SetCoolingSystemToDirect(InputSelected.Name, True)
                            End If
                        Case Else
                            mobjProposedStage.CoolingSystemName = cboProposedCoolingSystem.Text
                    End Select
                End If

            End If

            ' The result of NewCoolingSystem says which sides the new system belongs to. One new
            ' system can therefore be set on both sides' stages, as long as each side has a stage.
            If Not InputSelected.Equals(Nothing) Then
                If InputSelected.IsBase Then
                    If Not mobjBaseStage Is Nothing Then mobjBaseStage.CoolingSystemName = InputSelected.Name
                End If
                If InputSelected.IsProposed Then
                    If Not mobjProposedStage Is Nothing Then mobjProposedStage.CoolingSystemName = InputSelected.Name
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks the controller to create a COOLINGSYSTEM equipment and returns its result with the name
    ''' and side flags.
    ''' </summary>
    Private Function NewCoolingSystem() As StructInput
        Return mobjController.NewEquipment(BaseEquipmentType.COOLINGSYSTEM, False)
    End Function


    ''' <summary>
    ''' Highlights the control while it has focus; Control_Leave makes the background transparent
    ''' again.
    ''' </summary>
    Private Sub Control_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
    End Sub

    Private Sub Control_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.BackColor = System.Drawing.Color.Transparent
    End Sub

    ''' <summary>
    ''' Sets the control's own tooltip to its Name.
    ''' </summary>
    Private Sub ShowToolTip(ByVal sender As Object, ByVal e As System.EventArgs)
        ControlToolTip.SetToolTip(Me, Me.Name)
    End Sub

    ''' <summary>
    ''' Opens the equipment named by the current text of that side's system combo; empty text does
    ''' nothing.
    ''' </summary>
    Private Sub HyperLinkClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.Equals(cmdBaseShowCoolingSystem) Then
            If IsNullOrEmptyString(cboBaseCoolingSystem.Text) Then Exit Sub
            mobjController.ShowEquipment(cboBaseCoolingSystem.Text)
        ElseIf sender.Equals(cmdProposedShowCoolingSystem) Then
            If IsNullOrEmptyString(cboProposedCoolingSystem.Text) Then Exit Sub
            mobjController.ShowEquipment(cboProposedCoolingSystem.Text)
        End If
    End Sub

    ''' <summary>
    ''' Opens the temperature dialog modally for the clicked side's compressor and this stage index,
    ''' and sends its validation errors to ValidateError. When it closes, the compressor is sent to
    ''' the controller whatever the dialog's result, with False as the third argument, unlike
    ''' SomethingChanged.
    ''' </summary>
    Private Sub EditTemperature(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.Equals(cmdBaseEdit) Then
            Dim Form As New frmEditTemperature(mobjBaseCompressor, mintStageIndex, mobjController, False)
            AddHandler Form.Compressor_Validated, AddressOf ValidateError
            Form.ShowDialog()
            mobjController.UpdateEquipment(New Compressor(mobjBaseCompressor, True), False, False)
            Form.Dispose()
        ElseIf sender.Equals(cmdProposedEdit) Then
            Dim Form As New frmEditTemperature(mobjProposedCompressor, mintStageIndex, mobjController, True)
            AddHandler Form.Compressor_Validated, AddressOf ValidateError
            Form.ShowDialog()
            mobjController.UpdateEquipment(New Compressor(mobjProposedCompressor, True), True, False)
            Form.Dispose()
        End If
    End Sub

    Private Sub Control_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Focus()
    End Sub

    ''' <summary>
    ''' AddEventHandlers removes before it adds, so calling it again here never attaches a handler
    ''' twice; the base side is then reloaded.
    ''' </summary>
    Private Sub CopyProposedToBaseOccur()
        AddEventHandlers()
        RefreshBaseObject()
    End Sub

    Private Sub CopyBaseToProposedOccur()
        AddEventHandlers()
        RefreshProposedObject()
    End Sub

    ''' <summary>
    ''' Passes the dialog's validation errors on to the controller's error log.
    ''' </summary>
    Private Sub ValidateError(ByVal ErrorStack As Stack(Of ValidationItem))

        mobjController.AddErrorLog(ErrorStack)
    End Sub


    ''' <summary>
    ''' Any equipment update in the base model reloads the base side, whichever equipment changed,
    ''' since the event arguments are not read.
    ''' </summary>
    Private Sub OnBaseEquipmentChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
        RefreshBaseObject()
    End Sub

    Private Sub OnProposedEquipmentChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
        RefreshProposedObject()
    End Sub

    ''' <summary>
    ''' RemoveEventHandlers runs first, and RemoveHandler of a handler that is not attached does
    ''' nothing, so repeated calls leave exactly one of each. The model subscriptions stay until
    ''' RemoveEventHandlers runs.
    ''' </summary>
    Public Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        RemoveEventHandlers()
        AddHandler cboBaseCoolingType.SelectedIndexChanged, AddressOf SomethingChanged
        AddHandler cboBaseCoolingSystem.SelectedIndexChanged, AddressOf SomethingChanged
        AddHandler cboProposedCoolingType.SelectedIndexChanged, AddressOf SomethingChanged
        AddHandler cboProposedCoolingSystem.SelectedIndexChanged, AddressOf SomethingChanged
        AddHandler cmdBaseEdit.Click, AddressOf EditTemperature
        AddHandler cmdProposedEdit.Click, AddressOf EditTemperature
        AddHandler cmdBaseShowCoolingSystem.Click, AddressOf HyperLinkClick
        AddHandler cmdProposedShowCoolingSystem.Click, AddressOf HyperLinkClick
        AddHandler Me.Enter, AddressOf Control_Enter
        AddHandler Me.Leave, AddressOf Control_Leave
        AddHandler Me.Click, AddressOf Control_Click
        AddHandler CType(mobjController.ModelBase, IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        AddHandler CType(mobjController.ModelProposed, IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
    End Sub

    Public Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
        RemoveHandler cboBaseCoolingType.SelectedIndexChanged, AddressOf SomethingChanged
        RemoveHandler cboBaseCoolingSystem.SelectedIndexChanged, AddressOf SomethingChanged
        RemoveHandler cboProposedCoolingType.SelectedIndexChanged, AddressOf SomethingChanged
        RemoveHandler cboProposedCoolingSystem.SelectedIndexChanged, AddressOf SomethingChanged
        RemoveHandler cmdBaseEdit.Click, AddressOf EditTemperature
        RemoveHandler cmdProposedEdit.Click, AddressOf EditTemperature
        RemoveHandler cmdBaseShowCoolingSystem.Click, AddressOf HyperLinkClick
        RemoveHandler cmdProposedShowCoolingSystem.Click, AddressOf HyperLinkClick
        RemoveHandler Me.Enter, AddressOf Control_Enter
        RemoveHandler Me.Leave, AddressOf Control_Leave
        RemoveHandler Me.Click, AddressOf Control_Click
        ' With only the parameterless constructor used there is no controller, so the model events
        ' were never subscribed and are skipped here.
        If mobjController Is Nothing Then Exit Sub
        RemoveHandler CType(mobjController.ModelBase, IEquipmentsModel).EquipmentUpdated, AddressOf OnBaseEquipmentChanged
        RemoveHandler CType(mobjController.ModelProposed, IEquipmentsModel).EquipmentUpdated, AddressOf OnProposedEquipmentChanged
    End Sub
#End Region

End Class
End Namespace
