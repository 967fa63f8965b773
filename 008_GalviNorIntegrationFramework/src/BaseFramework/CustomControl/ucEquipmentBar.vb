' A header bar control shows a title over a two-colour panel, with print, PDF, delete and diagram
' buttons and a combo for copying data between the base case and the proposed case. It turns those
' clicks and combo choices into events that the host form handles. Every designer property setter
' stores its backing field and then calls RefreshControl, which reapplies the title, visibility
' and colours and rebuilds the copy combo from the last known existence flags. Handlers are
' attached in the constructor and detached when the control is disposed. Localised text comes from
' ResourcesUtil by numeric id.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Util.Image

Namespace BaseFramework.CustomControl
Public Class ucEquipmentBar
  Implements IMultiLangualForm, IRenderControl, IForm


  ''' <summary>
  ''' Resource ids passed to ResourcesUtil.GetString for the tooltips and the combo placeholder
  ''' text.
  ''' </summary>
  Private Const STR_DELETE As Integer = 557
  Private Const STR_PRINT As Integer = 578
  Private Const STR_SHOWPDF As Integer = 579
  Private Const STR_COPY As Integer = 558
  Private Const STR_DIAGRAM As Integer = 5792

  ''' <summary>
  ''' These two ids are used both to fill the copy combo and to recognise the chosen item in
  ''' CopyIndexChanged, so both places must resolve to identical text.
  ''' </summary>
  Private Const STR_BASE_CASE_TO_PROPOSED_CASE As Integer = 559
  Private Const STR_PROPOSED_CASE_TO_BASE_CASE As Integer = 560

  Private Const MISC As String = "Misc"

    ''' <summary>
    ''' Handlers are wired before the fields are set, and RefreshControl runs after them because it
    ''' reads every field. The diagram flag is not set here, so it stays False, which matches its
    ''' DefaultValue(False); the other Show flags start True to match their DefaultValue(True).
    ''' </summary>
    Public Sub New()
        ' This call is required by the  designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddEventHandlers()
        mstrTitle = ""

        mboolShowPrintIcon = True
        mboolShowPdfIcon = True
        mboolShowSeparator = True
        mboolShowDeleteIcon = True
        mboolShowCopyIcon = True
        mboolBlockCopyBaseToProposed = False
        mboolBlockCopyProposedToBase = False

        ' The delete icon is tinted red only once, here, rather than in RefreshControl, which runs
        ' on every property change.
        cmdDelete.Image = Image.AddColorFilter(cmdDelete.Image, Color.Red, 255)


        ' RefreshControl already rebuilds the copy combo, and UpdateFormLabels rebuilds it again
        ' while also setting the tooltips.
        RefreshControl()


        'Update the value in the copy combobox
        UpdateFormLabels()

    End Sub

  ''' <summary>
  ''' Raised only from a combo selection whose text matches the base-to-proposed string.
  ''' </summary>
  Public Event CopyBaseToProposed()

  Public Event CopyProposedToBase()

  ''' <summary>
  ''' Raised with the bar itself as sender, not the clicked button.
  ''' </summary>
  Public Event Delete(ByVal sender As Object, ByVal e As System.EventArgs)

  Public Event Print()

  Public Event ShowPdfReport()

  Public Event ShowDiagram()

  Private mboolBlockCopyBaseToProposed As Boolean

  Private mboolBlockCopyProposedToBase As Boolean

  ''' <summary>
  ''' Couleur de fond principale
  ''' </summary>
  <System.ComponentModel.Description("Couleur de fond principale"), System.ComponentModel.Category(MISC)>
  Public Property BackColor1 As Color

    Get
      Return mobjBackColor1
    End Get
    Set(ByVal Value As Color)
      mobjBackColor1 = Value
      RefreshControl()
    End Set
  End Property

  ''' <summary>
  ''' Deuxième couleur de fond
  ''' </summary>
  <System.ComponentModel.Description("Deuxième couleur de fond"), System.ComponentModel.Category(MISC)>
  Public Property BackColor2 As Color

    Get
      Return mobjBackColor2
    End Get
    Set(ByVal Value As Color)
      mobjBackColor2 = Value
      RefreshControl()
    End Set
  End Property

  ''' <summary>
  ''' Interdit la copie du cas de base au cas proposé
  ''' </summary>
  <System.ComponentModel.Description("Interdit la copie du cas de base au cas proposé"), System.ComponentModel.Category(MISC)>
  Public Property BlockCopyBaseToProposed As Boolean

    Get
      ' In VB, assigning to the property name sets the getter's return value.
      BlockCopyBaseToProposed = mboolBlockCopyBaseToProposed
    End Get
    Set(ByVal Value As Boolean)
      mboolBlockCopyBaseToProposed = Value
      RefreshControl()
    End Set
  End Property

  ''' <summary>
  ''' Interdit la copie du cas proposé au cas de base
  ''' </summary>
  <System.ComponentModel.Description("Interdit la copie du cas proposé au cas de base"), System.ComponentModel.Category(MISC)>
  Public Property BlockCopyProposedToBase As Boolean

    Get
      BlockCopyProposedToBase = mboolBlockCopyProposedToBase
    End Get
    Set(ByVal Value As Boolean)
      mboolBlockCopyProposedToBase = Value
      RefreshControl()
    End Set
  End Property


  ''' <summary>
  ''' Affiche l'icône Copy
  ''' </summary>
  <System.ComponentModel.DefaultValue(True), System.ComponentModel.Description("Affiche l'icône Copy"), System.ComponentModel.Category(MISC)>
  Public Property ShowCopyIcon As Boolean

    Get
      ShowCopyIcon = mboolShowCopyIcon
    End Get
    Set(ByVal Value As Boolean)
      mboolShowCopyIcon = Value
      RefreshControl()
    End Set
  End Property

  ''' <summary>
  ''' Affiche l'icône Delete
  ''' </summary>
  <System.ComponentModel.DefaultValue(True), System.ComponentModel.Description("Affiche l'icône Delete"), System.ComponentModel.Category(MISC)>
  Public Property ShowDeleteIcon As Boolean

    Get
      ShowDeleteIcon = mboolShowDeleteIcon
    End Get
    Set(ByVal Value As Boolean)
      mboolShowDeleteIcon = Value
      RefreshControl()
    End Set
  End Property

  ''' <summary>
  ''' Affiche l'icône Pdf
  ''' </summary>
  <System.ComponentModel.DefaultValue(True), System.ComponentModel.Description("Affiche l'icône Pdf"), System.ComponentModel.Category(MISC)>
  Public Property ShowPdfIcon As Boolean

    Get
      ShowPdfIcon = mboolShowPdfIcon
    End Get
    Set(ByVal Value As Boolean)
      mboolShowPdfIcon = Value
      RefreshControl()
    End Set
  End Property

  ''' <summary>
  ''' Affiche l'icône d'impression
  ''' </summary>
  <System.ComponentModel.DefaultValue(True), System.ComponentModel.Description("Affiche l'icône d'impression"), System.ComponentModel.Category(MISC)>
  Public Property ShowPrintIcon As Boolean

    Get
      ShowPrintIcon = mboolShowPrintIcon
    End Get
    Set(ByVal Value As Boolean)
      mboolShowPrintIcon = Value
      RefreshControl()
    End Set
  End Property

  ''' <summary>
  ''' Affiche le séparateur d'icône
  ''' </summary>
  <System.ComponentModel.DefaultValue(True), System.ComponentModel.Description("Affiche le séparateur d'icône"), System.ComponentModel.Category(MISC)>
  Public Property ShowSeparator As Boolean

    Get
      ShowSeparator = mboolShowSeparator
    End Get
    Set(ByVal Value As Boolean)
      mboolShowSeparator = Value
      RefreshControl()
    End Set
  End Property

  ''' <summary>
  ''' Affiche l'icone du diagram
  ''' </summary>
  <System.ComponentModel.DefaultValue(False), System.ComponentModel.Description("Affiche l'icone du diagram"), System.ComponentModel.Category(MISC)>
  Public Property ShowDiagramIcon As Boolean

    Get
      ShowDiagramIcon = mboolShowDiagramIcon
    End Get
    Set(ByVal Value As Boolean)
      mboolShowDiagramIcon = Value
      RefreshControl()
    End Set
  End Property

  ''' <summary>
  ''' Titre de la bar
  ''' </summary>
  <System.ComponentModel.DefaultValue(""), System.ComponentModel.Description("Titre de la bar"), System.ComponentModel.Category(MISC)>
  Public Property Title As String

    Get
      Return mstrTitle
    End Get
    Set(ByVal Value As String)
      mstrTitle = Value
      RefreshControl()
    End Set
  End Property

  Private mstrTitle As String

  Private mobjBackColor1 As Color

  Private mobjBackColor2 As Color

  ''' <summary>
  ''' Defaults to True, so until the host calls UpdateCopyCombobox both copy directions are offered
  ''' unless they are blocked.
  ''' </summary>
  Private mboolExistInBase As Boolean = True

  Private mboolExistInProposed As Boolean = True

  Private mboolShowPrintIcon As Boolean

  Private mboolShowPdfIcon As Boolean

  Private mboolShowSeparator As Boolean

  Private mboolShowDeleteIcon As Boolean

  Private mboolShowCopyIcon As Boolean

  Private mboolShowDiagramIcon As Boolean


  ''' <summary>
  ''' The four buttons share the cursor handlers, so hovering any of them shows a hand.
  ''' ForeColorChanged goes through the event-shaped RefreshControl overload so that the title label
  ''' follows the control's ForeColor.
  ''' </summary>
  Private Sub AddEventHandlers() Implements IForm.AddEventHandlers
        AddHandler cmdPrint.Click, AddressOf Print_Click
        AddHandler cmdPrint.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdPrint.MouseLeave, AddressOf ShowDefaultCursor

        AddHandler cmdPDF.Click, AddressOf ShowPdfReport_Click
        AddHandler cmdPDF.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdPDF.MouseLeave, AddressOf ShowDefaultCursor

        AddHandler cmdDelete.Click, AddressOf Delete_Click
        AddHandler cmdDelete.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdDelete.MouseLeave, AddressOf ShowDefaultCursor

        AddHandler cmdShowDiagram.Click, AddressOf Diagram_Click
        AddHandler cmdShowDiagram.MouseEnter, AddressOf ShowHandCursor
        AddHandler cmdShowDiagram.MouseLeave, AddressOf ShowDefaultCursor

        AddHandler ForeColorChanged, AddressOf RefreshControl

        AddHandler UcCoolCombobox1.ComboBox1.SelectedIndexChanged, AddressOf CopyIndexChanged

        ' Disposal triggers RemoveEventHandlers, so the host does not need to detach anything.
        AddHandler Disposed, AddressOf DisposedCleanUp

    End Sub

  ''' <summary>
  ''' Mirrors AddEventHandlers one for one. The Disposed handler is removed first, so the cleanup
  ''' cannot run a second time.
  ''' </summary>
  Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers
        RemoveHandler Disposed, AddressOf DisposedCleanUp

    RemoveHandler cmdPrint.Click, AddressOf Print_Click
    RemoveHandler cmdPrint.MouseEnter, AddressOf ShowHandCursor
    RemoveHandler cmdPrint.MouseLeave, AddressOf ShowDefaultCursor

    RemoveHandler cmdPDF.Click, AddressOf ShowPdfReport_Click
    RemoveHandler cmdPDF.MouseEnter, AddressOf ShowHandCursor
    RemoveHandler cmdPDF.MouseLeave, AddressOf ShowDefaultCursor

    RemoveHandler cmdDelete.Click, AddressOf Delete_Click
    RemoveHandler cmdDelete.MouseEnter, AddressOf ShowHandCursor
    RemoveHandler cmdDelete.MouseLeave, AddressOf ShowDefaultCursor

    RemoveHandler cmdShowDiagram.Click, AddressOf Diagram_Click
    RemoveHandler cmdShowDiagram.MouseEnter, AddressOf ShowHandCursor
    RemoveHandler cmdShowDiagram.MouseLeave, AddressOf ShowDefaultCursor

    RemoveHandler ForeColorChanged, AddressOf RefreshControl

    RemoveHandler UcCoolCombobox1.ComboBox1.SelectedIndexChanged, AddressOf CopyIndexChanged

  End Sub

  Private Sub DisposedCleanUp(ByVal sender As Object, ByVal e As EventArgs)
    RemoveEventHandlers()
  End Sub

    ''' <summary>
    ''' Sets the localised placeholder text (the copy label followed by "...") and rebuilds the
    ''' items from the stored existence flags, so every refresh re-applies the block flags.
    ''' </summary>
    Private Sub InitializeCopyComboBox()
        UcCoolCombobox1.DefaultValue = ResourcesUtil.GetString(STR_COPY) & "..."
        UpdateCopyCombobox(mboolExistInBase, mboolExistInProposed)
    End Sub


  ''' <summary>
  ''' Adapts the parameterless refresh to the EventHandler signature needed by ForeColorChanged.
  ''' </summary>
  Private Sub RefreshControl(ByVal sender As Object, ByVal e As EventArgs)
        RefreshControl()
    End Sub

  ''' <summary>
  ''' Reapplies all state from the fields on each call, so it can run repeatedly in any order
  ''' relative to the setters.
  ''' </summary>
  Private Sub RefreshControl() Implements IForm.RefreshForm
        lbTitle.Text = mstrTitle
        cmdPDF.Visible = mboolShowPdfIcon
        cmdPrint.Visible = mboolShowPrintIcon
        cmdDelete.Visible = mboolShowDeleteIcon
        cmdSeparator.Visible = mboolShowSeparator
        cmdShowDiagram.Visible = mboolShowDiagramIcon
        UcCoolCombobox1.Visible = mboolShowCopyIcon

        CustomPanel.BackColor = mobjBackColor1
        CustomPanel.BackColor2 = mobjBackColor2
        ' The title colour is taken from the control's ForeColor, which ChangeRender sets from the
        ' theme.
        lbTitle.ForeColor = Me.ForeColor

        InitializeCopyComboBox()


    ' This overrides the visibility set above. For example, with ShowCopyIcon True and both blocks
    ' True, the combo is hidden; with only one block True, it stays visible with a single item.
    If mboolBlockCopyBaseToProposed And mboolBlockCopyProposedToBase Then
      UcCoolCombobox1.Visible = False
    End If
  End Sub

  Private Sub ShowHandCursor(ByVal sender As Object, ByVal e As EventArgs)
    Me.Cursor = Cursors.Hand

  End Sub

  Private Sub ShowDefaultCursor(ByVal sender As Object, ByVal e As EventArgs)
    Me.Cursor = Cursors.Default
  End Sub


  ''' <summary>
  ''' Call this after a language change. Rebuilding the combo puts its items and placeholder into
  ''' the new language before the tooltips are reset.
  ''' </summary>
  Public Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels

    InitializeCopyComboBox()

    ToolTip1.SetToolTip(Me.cmdDelete, ResourcesUtil.GetString(STR_DELETE))
    ToolTip1.SetToolTip(Me.cmdPrint, ResourcesUtil.GetString(STR_PRINT))
    ToolTip1.SetToolTip(Me.cmdPDF, ResourcesUtil.GetString(STR_SHOWPDF))
    ToolTip1.SetToolTip(Me.cmdShowDiagram, ResourcesUtil.GetString(STR_DIAGRAM))
  End Sub

  ''' <summary>
  ''' Writes the colour fields directly instead of going through BackColor1 and BackColor2, which
  ''' avoids two extra refreshes. Setting ForeColor may already trigger a refresh through
  ''' ForeColorChanged when the value differs, and the explicit call covers the case where it does
  ''' not.
  ''' </summary>
  Public Sub ChangeRender(ByVal ColorTheme As ColorThemeType) Implements IRenderControl.ChangeRender

    Me.ForeColor = GalviNor.Util.Form.ColorTheme.Heading1_ForeColor(ColorTheme)
    mobjBackColor1 = GalviNor.Util.Form.ColorTheme.Heading1_BackColor1(ColorTheme)
    mobjBackColor2 = GalviNor.Util.Form.ColorTheme.Heading1_BackColor2(ColorTheme)

    RefreshControl()
    ' Invalidate(True) repaints the gradient panel and its child controls with the new colours.
    Me.CustomPanel.Invalidate(True)

  End Sub

  ''' <summary>
  ''' Public entry point for the host to report which cases exist. The flags are stored so later
  ''' refreshes keep them. For example, ExistInBase True and ExistInProposed False with no blocks
  ''' gives one item, base to proposed. Both False gives an empty list under the placeholder.
  ''' </summary>
  Public Sub UpdateCopyCombobox(ByVal ExistInBase As Boolean, ByVal ExistInProposed As Boolean)


    mboolExistInBase = ExistInBase
    mboolExistInProposed = ExistInProposed

    UcCoolCombobox1.ComboBox1.Items.Clear()
    If ExistInBase And Not mboolBlockCopyBaseToProposed Then
      UcCoolCombobox1.ComboBox1.Items.Add(ResourcesUtil.GetString(STR_BASE_CASE_TO_PROPOSED_CASE))
    End If


    If ExistInProposed And Not mboolBlockCopyProposedToBase Then
      UcCoolCombobox1.ComboBox1.Items.Add(ResourcesUtil.GetString(STR_PROPOSED_CASE_TO_BASE_CASE))
    End If
    ' The drop-down width is adjusted after the items change, so it can account for the new
    ' localised item texts.
    AdjustDropDownWidth(UcCoolCombobox1.ComboBox1)
    UcCoolCombobox1.ComboBox1.ResumeLayout(True)

  End Sub


  ''' <summary>
  ''' Identifies the selected direction by comparing its text with the localised strings rather than
  ''' by index, because either item may be absent. Text that matches neither string raises no event.
  ''' </summary>
  Private Sub CopyIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim myValue As String
    Dim Result As Boolean

    myValue = UcCoolCombobox1.ComboBox1.SelectedItem.ToString


    Result = (myValue = ResourcesUtil.GetString(STR_BASE_CASE_TO_PROPOSED_CASE))
    If Result Then
      RaiseEvent CopyBaseToProposed()
    Else
      Result = (myValue = ResourcesUtil.GetString(STR_PROPOSED_CASE_TO_BASE_CASE))
      If Result Then
        RaiseEvent CopyProposedToBase()
      End If
    End If

  End Sub


  ''' <summary>
  ''' The Delete event follows the EventHandler pattern, while the other button events carry no
  ''' arguments.
  ''' </summary>
  Private Sub Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    RaiseEvent Delete(Me, System.EventArgs.Empty)
  End Sub

  Private Sub Print_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    RaiseEvent Print()
  End Sub


  Private Sub ShowPdfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    RaiseEvent ShowPdfReport()
  End Sub

  ''' <summary>
  ''' The diagram button is hidden by default, so this event fires only after ShowDiagramIcon is set
  ''' to True.
  ''' </summary>
  Private Sub Diagram_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    RaiseEvent ShowDiagram()
  End Sub

End Class
End Namespace
