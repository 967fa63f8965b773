' Lets the user edit one centralized aftercooler of a compression model: its cooling type, three
' temperatures and which compressors feed it. The equipment is identified by the control's Name,
' and RefreshControl reloads it from the model under that name, fills the fields, marks invalid
' ones and logs the errors. User edits go through SomethingChanged, which writes the field values
' back into the aftercooler and passes it to the controller's UpdateEquipment. Two flags keep the
' two directions apart: mboolIsDisplaying blocks edits while fields are filled from code, and
' mboolSomethingChanging blocks reloads while an edit is being pushed.
Imports Constants = GalviNor.Util.Constants
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Units

Namespace Compression
Partial Public Class ucCentralizedAftercooler
    Inherits UserControl

#Region "Properties"
    ''' <summary>
    ''' Controller that updates equipment, validates links and collects error logs.
    ''' </summary>
    Private mobjControl As CompressionController
    ''' <summary>
    ''' Base or proposed model; CopyOccur can swap it.
    ''' </summary>
    Private mobjModel As CompressionModel
    ''' <summary>
    ''' Working copy that the fields edit; RefreshControl replaces it with a fresh object taken from
    ''' the model.
    ''' </summary>
    Private mobjCentralizedAftercooler As CentralizedAftercooler
    Private mType As BaseEquipmentType
    ''' <summary>
    ''' Set while fields are filled from code so their change events are not treated as user edits.
    ''' </summary>
    Private mboolIsDisplaying As Boolean = False
    ''' <summary>
    ''' Set while a user edit is written back, so RefreshControl and RefreshForm skip reloading and
    ''' do not overwrite the text being typed.
    ''' </summary>
    Private mboolSomethingChanging As Boolean = False
    ''' <summary>
    ''' Selects base or proposed for validation, compressor availability and model choice in
    ''' CopyOccur.
    ''' </summary>
    Private mboolIsProposed As Boolean = False
    Private mboolIsChecked As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Creates a new aftercooler named Name and passes it to UpdateEquipment before RefreshControl,
    ''' which looks the equipment up in the model by that same name.
    ''' </summary>
    Public Sub New(ByRef Control As CompressionController, ByRef Model As CompressionModel, ByVal Name As String, ByVal IsProposed As Boolean)
        InitializeComponent()
        Me.Name = Name
        mType = BaseEquipmentType.CENTRALIZEDAFTERCOOLER
        mobjControl = Control
        mobjModel = Model
        mboolIsProposed = IsProposed
        InitializeEventHandlers()
        mobjCentralizedAftercooler = New CentralizedAftercooler(Name)
        mobjControl.UpdateEquipment(mobjCentralizedAftercooler, mobjModel, True)
        Init()
        RefreshControl()
    End Sub

    ''' <summary>
    ''' Takes its Name from the given aftercooler; RefreshControl then reloads the equipment from
    ''' the model under that name.
    ''' </summary>
    Public Sub New(ByRef Control As CompressionController, ByRef Model As CompressionModel, ByVal CentralizedAftercooler As CentralizedAftercooler, ByVal IsProposed As Boolean)
        InitializeComponent()
        Me.Name = CentralizedAftercooler.Name
        mobjCentralizedAftercooler = New CentralizedAftercooler(CentralizedAftercooler, True)

        mType = BaseEquipmentType.CENTRALIZEDAFTERCOOLER
        mobjControl = Control
        mobjModel = Model
        mboolIsProposed = IsProposed
        InitializeEventHandlers()
        Init()
        RefreshControl()
    End Sub
    Public Function GetCentralizedAftercooler() As CentralizedAftercooler
        Return mobjCentralizedAftercooler
    End Function
    Public Sub SetCentralizedAftercooler(CentralizedAftercooler As CentralizedAftercooler)
        mobjCentralizedAftercooler = CentralizedAftercooler
    End Sub
#Region "Check control"
    Public Event CheckChanged(ByVal sender As Object, ByVal IsChecked As Boolean)
    <System.ComponentModel.Description("Indique si le control est checké ou non"), System.ComponentModel.Category("Behavior")>
    Public Property IsChecked As Boolean
        Get
            Return mboolIsChecked
        End Get
        Set(value As Boolean)
            ' Setting the checkbox raises its CheckedChanged, so Control_Checked also runs and
            ' raises CheckChanged when the value actually changes.
            Me.cbChecked.Checked = value
            mboolIsChecked = value
        End Set
    End Property
#End Region
#Region "private Sub"
    Sub InitializeEventHandlers()
        AddHandler tbTMaxCoolingWaterAir.TextChanged, AddressOf SomethingChanged
        AddHandler ucCompressorList.ItemChecked, AddressOf CompressorCheckedChanged
        AddHandler cboCoolingType.SelectedIndexChanged, AddressOf SomethingChanged
        AddHandler tbInitialCoolingWaterAirTemp.TextChanged, AddressOf SomethingChanged
        AddHandler tbCompressedAirTempAfterCA.TextChanged, AddressOf SomethingChanged
        AddHandler cbChecked.CheckedChanged, AddressOf Control_Checked

        ' With a Nothing sender, the TypeOf Control test in SomethingChanged fails, so no values
        ' are written back here.
        SomethingChanged(Nothing, Nothing)
    End Sub
    Private Sub Init()
        'initialize type of cooling dropdown list
        cboCoolingType.Items.Clear()
        cboCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.Air))
        cboCoolingType.Items.Add(Parser.CompressorCoolingToString(Parser.enumCoolingType.Water))

    End Sub

    Private Sub UpdateCoolingWaterFlowRate()
        If mobjCentralizedAftercooler Is Nothing Then Exit Sub
        ' Display only: no handler reads this box back, and it is formatted to one decimal.
        tbCoolingWaterFlowrate.Text = UnitUtil.FormatNumber(mobjCentralizedAftercooler.CoolingWaterAirFlowRate, 1, Nothing)
    End Sub

    Private Sub RefreshForm()
        ' Returns during a user edit so the typed text is not replaced by the reformatted stored
        ' value.
        If mboolSomethingChanging Then Exit Sub
        If mobjCentralizedAftercooler Is Nothing Then Exit Sub
        ' Filling the boxes and combo below raises their change events; this flag makes
        ' SomethingChanged ignore them.
        mboolIsDisplaying = True
        lbCentralizedAftercoolerName.Text = mobjCentralizedAftercooler.Name
        tbTMaxCoolingWaterAir.Text = UnitUtil.FormatNumber(mobjCentralizedAftercooler.ToutCoolingWaterAir, 1, Nothing)
        tbInitialCoolingWaterAirTemp.Text = UtilModule.FormatNumber(mobjCentralizedAftercooler.InitialCoolingWaterAirTemp, 1, Nothing)
        tbCompressedAirTempAfterCA.Text = UtilModule.FormatNumber(mobjCentralizedAftercooler.CompressedAirTempAfterCA, 1, Nothing)
        cboCoolingType.SelectedItem = Parser.CompressorCoolingToString(mobjCentralizedAftercooler.CoolingType)

        mboolIsDisplaying = False
    End Sub

    Public Sub RefreshControl()

        ' During a user edit the current working copy is kept and not reloaded, but validation
        ' below still runs.
        If mboolSomethingChanging = False Then
            Dim CentralizedAftercoolerName As String = Me.Name
            ' If the model has no equipment under this name, the field stays Nothing and the form,
            ' list and validation are all skipped.
            mobjCentralizedAftercooler = Nothing
            Dim util As BaseEquipment = mobjModel.GetEquipment(CentralizedAftercoolerName)
            If Not util Is Nothing Then
                mobjCentralizedAftercooler = New CentralizedAftercooler(util)
            End If
            RefreshForm()
            RefreshCompressorsList()
        End If
        UpdateCoolingWaterFlowRate()
        If Not mobjCentralizedAftercooler Is Nothing Then

            ' Validation scope key passed to ValidateEquipment: "base" for the existing setup,
            ' "propose" for the proposed one.
            Dim strType = ""
            If mboolIsProposed = False Then
                strType = "base"
            Else
                strType = "propose"
            End If
            Dim errorStack As Stack(Of ValidationItem) = mobjModel.Room.ValidateEquipment(mobjCentralizedAftercooler.Name, strType, Nothing)
            ' UpdateInvalidTextbox puts the stack back in its original order, so the same errors
            ' reach AddErrorLog.
            UpdateInvalidTextbox(errorStack)
            mobjControl.AddErrorLog(errorStack)
        End If
    End Sub

    Public Sub RefreshCompressorsList()
        '--- Initialisation du flag
        mboolIsDisplaying = True

        'récupération des listes des compresseurs
        If Not mobjCentralizedAftercooler Is Nothing Then

            Dim allItems As New List(Of String)
            Dim checkedItems As New List(Of String)
            Dim disabledItems As New List(Of String)
            Dim availableItems As New List(Of String)

            ' Compressors the controller allows for this aftercooler; the rest of the room's air
            ' compressors are shown disabled.
            availableItems = mobjControl.GenerateAvailableCompressorsFor(mobjCentralizedAftercooler.Name, mobjCentralizedAftercooler.EquipmentType, mboolIsProposed)
            allItems = mobjModel.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)

            'Vérifie quels compresseurs sont cochés et lesquels sont disponibles
            For Each item In allItems
                If Not availableItems.Contains(item) Then
                    disabledItems.Add(item)
                Else
                    Dim comp = mobjModel.Equipments.Find(item)
                    ' Only Compressor objects have CentralizedAftercoolerName, so other equipment
                    ' types are never checked.
                    If TypeOf comp Is Compressor Then
                        Dim ca As Compressor = comp
                        If Not ca Is Nothing Then
                            If ca.CentralizedAftercoolerName = mobjCentralizedAftercooler.Name Then
                                checkedItems.Add(item)
                            End If
                        End If
                    End If
                End If
            Next

            'rafraichissement du controle
            ucCompressorList.AllItems = allItems
            ucCompressorList.CheckedItems = checkedItems
            ucCompressorList.DisabledItems = disabledItems

        End If
        mboolIsDisplaying = False
    End Sub


    Private Sub SomethingChanged(sender As Object, e As EventArgs)
        If mobjCentralizedAftercooler Is Nothing Then Exit Sub

        ' Only events from real controls count as user edits; a Nothing sender does nothing.
        If TypeOf sender Is Control Then
            If Not mboolIsDisplaying Then
                mboolSomethingChanging = True

                ValidateTextBox()

                ' Acts only when the sender is the cooling type combo; text box events pass
                ' through unchanged.
                ValidateCombobox(sender)

                ' Pushes every field, not just the changed one, because ValidateTextBox rewrites
                ' all three temperatures.
                mobjControl.UpdateEquipment(mobjCentralizedAftercooler, mobjModel, True)


                mboolSomethingChanging = False
            End If
        End If

    End Sub

    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem))
        Dim VStackTemp As New Stack(Of ValidationItem)
        Dim ValTemp As New ValidationItem
        Dim strtype As String = ""
        If mboolIsProposed = False Then
            ' Resource text for base or proposed; a validation item belongs to this control when
            ' its Name equals the control name followed by this text.
            strtype = ResourcesUtil.GetString(900, LanguageSelection.Current)
        Else
            strtype = ResourcesUtil.GetString(901, LanguageSelection.Current)
        End If

        ' All boxes are reset first, so a field fixed since the last validation loses its invalid
        ' colour.
        tbTMaxCoolingWaterAir.ForeColor = Constants.VALID_FORECOLOR
        tbInitialCoolingWaterAirTemp.ForeColor = Constants.VALID_FORECOLOR
        tbCompressedAirTempAfterCA.ForeColor = Constants.VALID_FORECOLOR

        ' Items are moved to a second stack while being checked. Moving them back reverses the
        ' order again, so the caller's stack ends as it started: top A, B, C becomes temporary top
        ' C, B, A and then returns to top A.
        Do Until ErrorStack.Count <= 0
            ValTemp = ErrorStack.Pop
            VStackTemp.Push(ValTemp)
            If ValTemp.Name = Me.Name & strtype Then
                ' PropertyID 1, 2 and 3 map to maximum temperature, initial temperature and
                ' temperature after the aftercooler; other IDs colour nothing.
                Select Case ValTemp.PropertyID
                    Case 1
                        tbTMaxCoolingWaterAir.ForeColor = Constants.INVALID_FORECOLOR
                    Case 2
                        tbInitialCoolingWaterAirTemp.ForeColor = Constants.INVALID_FORECOLOR
                    Case 3
                        tbCompressedAirTempAfterCA.ForeColor = Constants.INVALID_FORECOLOR

                End Select
            End If
        Loop
        Do Until VStackTemp.Count <= 0
            ErrorStack.Push(VStackTemp.Pop)
        Loop
    End Sub
    Private Function ValidateTextBox() As Boolean
        Dim result As Boolean

        Dim val1 As String = tbTMaxCoolingWaterAir.Text
        ' Text that does not parse as a decimal, including an empty box, sets the field to -1; for
        ' example "abc" stores -1.
        If Not Decimal.TryParse(val1, mobjCentralizedAftercooler.ToutCoolingWaterAir.Value(Units.Temperature.Unit.Celsius)) Then
            mobjCentralizedAftercooler.ToutCoolingWaterAir = New Units.Temperature(-1D)
        End If
        Dim val2 As String = tbInitialCoolingWaterAirTemp.Text
        If Not Decimal.TryParse(val2, mobjCentralizedAftercooler.InitialCoolingWaterAirTemp) Then
            mobjCentralizedAftercooler.InitialCoolingWaterAirTemp = -1
        End If
        Dim val3 As String = tbCompressedAirTempAfterCA.Text
        If Not Decimal.TryParse(val3, mobjCentralizedAftercooler.CompressedAirTempAfterCA) Then
            mobjCentralizedAftercooler.CompressedAirTempAfterCA = -1
        End If
        Return result
    End Function

    Private Sub ValidateCombobox(sender As Object)
        If sender.Equals(cboCoolingType) Then
            ' Parses the displayed item text back to the enum; Init filled the list with the same
            ' CompressorCoolingToString texts.
            mobjCentralizedAftercooler.CoolingType = Parser.ParseCompressorCooling(cboCoolingType.Text)
            If Not mobjControl.IsCentralizedAftercoolerCoolingTypeValid(mobjCentralizedAftercooler, mobjModel) Then
                ' When the controller rejects the chosen cooling type, it is given the combo box
                ' so it can show its own response.
                mobjControl.ShowCentralizedAftercoolerCoolingType(mobjCentralizedAftercooler, cboCoolingType, mobjModel)
            End If
        End If
    End Sub


    Private Sub CompressorCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)
        ' Linking or unlinking is left to the controller, keyed by compressor and aftercooler name
        ' and by base or proposed. The list is rebuilt only on a later RefreshCompressorsList.
        mobjControl.CompressorLinkChanged(ItemName, mobjCentralizedAftercooler.Name, isChecked, mboolIsProposed, BaseEquipmentType.NONE)
    End Sub

    Private Sub Control_Enter(sender As Object, e As EventArgs)
        Me.BackColor = SystemColors.ActiveBorder
    End Sub

    Private Sub Control_Leave(sender As Object, e As EventArgs)
        Me.BackColor = Color.Transparent
    End Sub
    Private Sub ShowToolTip(sender As Object, e As EventArgs)
        Me.ControlToolTip.SetToolTip(Me, Me.Name)
    End Sub
    Private Sub Control_Checked(sender As Object, e As EventArgs)
        ' A sender that is not a CheckBox toggles cbChecked by hand. That change fires this
        ' handler again with cbChecked as sender, and the call then reads the new state below.
        If IsNothing(TryCast(sender, CheckBox)) Then
            If cbChecked.Checked Then
                cbChecked.Checked = False
            Else
                cbChecked.Checked = True
            End If
        End If
        mboolIsChecked = cbChecked.Checked
        RaiseEvent CheckChanged(Me, mboolIsChecked)
    End Sub

    Private Sub CopyOccur()
        If mboolIsProposed = False Then
            ' Switches to the controller's current base or proposed model, then reloads this
            ' control from it by name.
            mobjModel = mobjControl.ModelBase
        Else
            mobjModel = mobjControl.ModelProposed
        End If
        RefreshControl()
    End Sub

    Private Sub OnEquipmentChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
        ' Refreshes fields only, not the compressor list or validation; does nothing during a user
        ' edit.
        RefreshForm()
    End Sub
#End Region

End Class
End Namespace
