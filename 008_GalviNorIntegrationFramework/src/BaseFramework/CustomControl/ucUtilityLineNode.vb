' Displays one row of a yearly energy-cost comparison: a topic label, a fuel combo, an efficiency
' box, and base, proposed and difference labels that show annual costs worked out from the Base
' and Proposed values. Most property setters store their value and then call Display, unless
' layout was turned off with the shadowed SuspendLayout. Display fills or defaults the fuel combo,
' resolves the cached _Fuel and prices each value through CalculateCost. Editing the efficiency
' box or picking a fuel raises EfficiencyChanged or FuelChanged and redraws the row. These
' handlers are attached only in the Load handler.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports GalviNor.Combustion
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.GeneralInfo
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.LanguageResources
Imports System.Windows.Forms

Namespace BaseFramework.CustomControl

    Partial Public Class ucUtilityLineNode
        Inherits UserControl

#Region "Members"
        ''' <summary>
        ''' Raised after the user picks a fuel in cboFuel; the argument is whatever Fuels.SearchFuel
        ''' returned for the selected item, which may be Nothing.
        ''' </summary>
        Public Event FuelChanged(ByVal FuelType As IFuel)
        ''' <summary>
        ''' Raised only when the efficiency text parses as a Decimal, on Enter or on lost focus; it
        ''' is not raised by the Efficiency property setter.
        ''' </summary>
        Public Event EfficiencyChanged(ByVal Efficiency As Decimal)

        ''' <summary>
        ''' Left positions in pixels that Display applies to the labels; the starting values match
        ''' the DefaultValue attributes on their properties.
        ''' </summary>
        Private mintTopicLeftMargin As Integer = 12
        Private mintBaseLeftMargin As Integer = 429
        Private mintProposedLeftMargin As Integer = 540
        Private mintDifferenceLeftMargin As Integer = 623
        Private mobjTxtBoxBackColor As Color = SystemColors.ActiveBorder
        Private mboolDifferenceVisible As Boolean = True

        Private mboolIsExpanded As Boolean = False
        Private mboolIsDisplaying As Boolean = False
        Private mboolIsResizing As Boolean = False
        Private mobjHighLightManager As HighlightManager
        Private mboolPerformLayout As Boolean = True
        Private mobjGeneralInformation As GeneralInformations = Nothing
        Private _Fuel As IFuel = Nothing
        ''' <summary>
        ''' Efficiency as a percentage: CalculateCost divides the value by 100, so 85 means 85 %.
        ''' </summary>
        Private mdecEfficiency As Decimal = 85.0
        Private mdecBaseValue As Decimal = 0.0
        Private mdecProposedValue As Decimal = 0.0
        Private mdecDifferenceValue As Decimal = 0.0
        Private mstrTopic As String = ""
        ''' <summary>
        ''' Resource identifiers passed to ResourcesUtil.GetString in InitializeTranslation.
        ''' </summary>
        Private Const STR_ENERGY_SOURCES As Integer = 6405
        Private Const STR_COST_PER_YEAR As Integer = 109
#End Region

#Region "Properties"
        <DefaultValue(12)>
        <CategoryAttribute("Look and feel"), DescriptionAttribute("Indentation du topic")>
        Public Property TopicLeftMargin As Integer
            Set(value As Integer)
                Me.mintTopicLeftMargin = value
                If mboolPerformLayout Then Display()
            End Set
            Get
                Return Me.mintTopicLeftMargin
            End Get
        End Property

        ''' <summary>
        ''' Unlike the other margins, this moves the unit combo directly and does not go through
        ''' Display.
        ''' </summary>
        Public Property UnitLeftMargin As Integer
            Set(value As Integer)
                Me.ucCoolComboUnit.Left = value
            End Set
            Get
                Return Me.ucCoolComboUnit.Left
            End Get
        End Property

        <DefaultValue(429)>
        <CategoryAttribute("Look and feel"), DescriptionAttribute("Distance entre le textbox base et la gauche du control")>
        Public Property BaseLeftMargin As Integer
            Set(value As Integer)
                Me.mintBaseLeftMargin = value
                If mboolPerformLayout Then Display()
            End Set
            Get
                Return Me.mintBaseLeftMargin
            End Get
        End Property

        <DefaultValue(540)>
        <CategoryAttribute("Look and feel"), DescriptionAttribute("Distance entre le textbox proposed et la gauche du control")>
        Public Property ProposedLeftMargin As Integer
            Set(value As Integer)
                Me.mintProposedLeftMargin = value
                If mboolPerformLayout Then Display()
            End Set
            Get
                Return Me.mintProposedLeftMargin
            End Get
        End Property

        <DefaultValue(623)>
        <CategoryAttribute("Look and feel"), DescriptionAttribute("Distance entre le textbox difference et la gauche du control")>
        Public Property DifferenceLeftMargin As Integer
            Set(value As Integer)
                Me.mintDifferenceLeftMargin = value
                If mboolPerformLayout Then Display()
            End Set
            Get
                Return Me.mintDifferenceLeftMargin
            End Get
        End Property

        <CategoryAttribute("Look and feel"), DescriptionAttribute("Couleur de fond des textboxs base, proposed et difference")>
        <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Property TxtBoxBackColor As Color
            Set(value As Color)
                Me.mobjTxtBoxBackColor = value
                If mboolPerformLayout Then Display()
            End Set
            Get
                Return Me.mobjTxtBoxBackColor
            End Get
        End Property

        <DefaultValue(True)>
        <CategoryAttribute("Look and feel"), DescriptionAttribute("Statut visible du textbox difference")>
        Public Property DifferenceVisible As Boolean
            Set(value As Boolean)
                Me.mboolDifferenceVisible = value
                If mboolPerformLayout Then Display()
            End Set
            Get
                Return Me.mboolDifferenceVisible
            End Get
        End Property

        <DefaultValue(False)>
        <CategoryAttribute("Look and feel"), DescriptionAttribute("Statut expanded ou collapsed du control")>
        Public Property IsExpanded As Boolean
            Set(value As Boolean)
                Me.mboolIsExpanded = value
                If mboolPerformLayout Then Display()
            End Set
            Get
                Return Me.mboolIsExpanded
            End Get
        End Property

        <DefaultValue("Topic")>
        <CategoryAttribute("Information"), DescriptionAttribute("Topic")>
        Public Property Topic As String
            Set(value As String)
                Me.mstrTopic = value
                If mboolPerformLayout Then Display()
            End Set
            Get
                Return Me.mstrTopic
            End Get
        End Property

        <Browsable(False)>
        Public Property GeneralInformation As GeneralInformations
            Set(value As GeneralInformations)
                Me.mobjGeneralInformation = value
                ' A Nothing value is stored but fills nothing and does not redraw.
                If Not Me.mobjGeneralInformation Is Nothing Then
                    InitializeFuelCombo(Me.mobjGeneralInformation)
                    If mboolPerformLayout Then Me.Display()
                End If

            End Set
            Get
                Return Me.mobjGeneralInformation
            End Get
        End Property

        Public Property Efficiency As Decimal
            Set(value As Decimal)
                Me.mdecEfficiency = value
                ' The box is updated even while layout is suspended, but a redraw also needs
                ' GeneralInformation, because Display cannot price without a fuel list.
                Me.txtEfficiency.Text = Me.mdecEfficiency.ToString("N1")
                If Not Me.mobjGeneralInformation Is Nothing And mboolPerformLayout Then Me.Display()
            End Set
            Get
                Return Me.mdecEfficiency
            End Get
        End Property

        ''' <summary>
        ''' Base, Proposed and Difference each store a value and redraw; the labels show costs that
        ''' Display computes from Base and Proposed.
        ''' </summary>
        Public Property Base As Decimal
            Set(value As Decimal)
                Me.mdecBaseValue = value
                If mboolPerformLayout Then Display()
            End Set
            Get
                Return Me.mdecBaseValue
            End Get
        End Property

        Public Property Proposed As Decimal
            Set(value As Decimal)
                Me.mdecProposedValue = value
                If mboolPerformLayout Then Display()
            End Set
            Get
                Return Me.mdecProposedValue
            End Get
        End Property

        Public Property Difference As Decimal
            Set(value As Decimal)
                Me.mdecDifferenceValue = value
                If mboolPerformLayout Then Display()
            End Set
            Get
                Return Me.mdecDifferenceValue
            End Get
        End Property
#End Region

#Region "Public Functions"
        Public Sub New()
            ' Cet appel est requis par le concepteur.
            InitializeComponent()
            InitializeTranslation()
        End Sub

        ''' <summary>
        ''' Fixes the unit combo to a single read-only cost-per-year entry and sets the localized
        ''' fuel caption.
        ''' </summary>
        Private Sub InitializeTranslation()
            lblXEfficiency.Text = ""
            Me.lblXFuel.Text = ResourcesUtil.GetString(STR_ENERGY_SOURCES)
            Me.ucCoolComboUnit.ComboBox1.Items.Add(ResourcesUtil.GetString(STR_COST_PER_YEAR))
            Me.ucCoolComboUnit.Button.Text = ResourcesUtil.GetString(STR_COST_PER_YEAR)
            Me.ucCoolComboUnit.ReadOnly = True
            lblXPercentage.Text = "%"
        End Sub

        ''' <summary>
        ''' Checks and uses the stored mobjGeneralInformation, not the argument, so the
        ''' GeneralInformation property must be set first or nothing is filled.
        ''' </summary>
        Public Sub InitializeFuelCombo(GeneralInformation As GeneralInformations)
            If Me.mobjGeneralInformation Is Nothing Then Exit Sub
            Me.mobjGeneralInformation.InitializeFuelListCombo(Me.cboFuel)
        End Sub

        ''' <summary>
        ''' Hover handlers on the labels, the efficiency box and the control itself drive the hand
        ''' cursor. Enter in the efficiency box and leaving it both commit the typed efficiency.
        ''' </summary>
        Private Sub InitializeEventHandler()
            AddHandler Me.lblXTopic.MouseEnter, AddressOf On_MouseEnter
            AddHandler Me.lblBase.MouseEnter, AddressOf On_MouseEnter
            AddHandler Me.lblProposed.MouseEnter, AddressOf On_MouseEnter
            AddHandler Me.lblDifference.MouseEnter, AddressOf On_MouseEnter
            AddHandler Me.MouseEnter, AddressOf On_MouseEnter
            AddHandler Me.txtEfficiency.MouseEnter, AddressOf On_MouseEnter
            AddHandler Me.txtEfficiency.KeyPress, AddressOf Key_Pressed

            AddHandler Me.lblXTopic.MouseLeave, AddressOf On_MouseLeave
            AddHandler Me.lblBase.MouseLeave, AddressOf On_MouseLeave
            AddHandler Me.lblProposed.MouseLeave, AddressOf On_MouseLeave
            AddHandler Me.lblDifference.MouseLeave, AddressOf On_MouseLeave
            AddHandler Me.MouseLeave, AddressOf On_MouseLeave
            AddHandler Me.txtEfficiency.MouseLeave, AddressOf On_MouseLeave
            AddHandler Me.txtEfficiency.LostFocus, AddressOf txtEfficiency_TextChanged
            AddHandler Me.cboFuel.SelectedValueChanged, AddressOf cboFuel_SelectedValueChanged
        End Sub

        ''' <summary>
        ''' Takes off the mouse and key handlers so that the Load handler can add them again without
        ''' attaching them twice.
        ''' </summary>
        Private Sub RemoveEventHandler()
            RemoveHandler Me.lblXTopic.MouseEnter, AddressOf On_MouseEnter
            RemoveHandler Me.lblBase.MouseEnter, AddressOf On_MouseEnter
            RemoveHandler Me.lblProposed.MouseEnter, AddressOf On_MouseEnter
            RemoveHandler Me.lblDifference.MouseEnter, AddressOf On_MouseEnter
            RemoveHandler Me.MouseEnter, AddressOf On_MouseEnter
            RemoveHandler Me.txtEfficiency.MouseEnter, AddressOf On_MouseEnter
            RemoveHandler Me.txtEfficiency.KeyPress, AddressOf Key_Pressed

            RemoveHandler Me.lblXTopic.MouseLeave, AddressOf On_MouseLeave
            RemoveHandler Me.lblBase.MouseLeave, AddressOf On_MouseLeave
            RemoveHandler Me.lblProposed.MouseLeave, AddressOf On_MouseLeave
            RemoveHandler Me.lblDifference.MouseLeave, AddressOf On_MouseLeave
            RemoveHandler Me.MouseLeave, AddressOf On_MouseLeave
            RemoveHandler Me.txtEfficiency.MouseLeave, AddressOf On_MouseLeave
        End Sub

        ''' <summary>
        ''' Enter commits the efficiency and then selects the whole text so the next value can be
        ''' typed over it. Any other key that IsValidDigit rejects is swallowed, which keeps
        ''' non-numeric input out of the box.
        ''' </summary>
        Private Sub Key_Pressed(sender As Object, e As KeyPressEventArgs)
            If e.KeyChar = Chr(13) Then
                e.Handled = True
                txtEfficiency_TextChanged(sender, e)
                If TypeOf (sender) Is Control Then
                    Dim c As Control = CType(sender, Control)
                End If
                If txtEfficiency.Focused Then
                    txtEfficiency.SelectionStart = 0
                    txtEfficiency.SelectionLength = txtEfficiency.Text.Length
                End If
            ElseIf Not IsValidDigit(e.KeyChar) Then
                e.Handled = True
            End If
        End Sub

        Public Overloads Sub RefreshControl()
            Me.Display()
        End Sub

        ''' <summary>
        ''' Redraws the row. Every property setter ends up here, as do RefreshControl,
        ''' ResumeLayout(True) and both user-edit handlers.
        ''' </summary>
        Private Overloads Sub Display()
            mboolIsDisplaying = True
            ' An empty combo is filled from GeneralInformation. Otherwise, when nothing is
            ' selected, the second item is selected if there are at least two, and the first if
            ' there is only one.
            If cboFuel.Items.Count = 0 Then
                InitializeFuelCombo(mobjGeneralInformation)
            Else
                ' Once the Load handlers are attached, changing SelectedItem here can raise
                ' SelectedValueChanged, which looks up _Fuel again and calls Display again before
                ' this call finishes.
                If cboFuel.SelectedIndex = -1 Then
                    If (cboFuel.Items.Count > 1) Then
                        cboFuel.SelectedItem = cboFuel.Items(1)
                    Else

                        cboFuel.SelectedItem = cboFuel.Items(0)
                    End If
                End If
            End If

            Me.lblXTopic.Location = New Point(mintTopicLeftMargin, lblXTopic.Top)
            Me.lblXFuel.Location = New Point(mintTopicLeftMargin, lblXFuel.Top)
            Me.lblBase.Location = New Point(mintBaseLeftMargin, lblBase.Top)
            Me.lblProposed.Location = New Point(mintProposedLeftMargin, lblProposed.Top)
            Me.lblDifference.Location = New Point(mintDifferenceLeftMargin, lblDifference.Top)
            Me.lblBase.BackColor = mobjTxtBoxBackColor
            Me.lblProposed.BackColor = mobjTxtBoxBackColor
            Me.lblDifference.BackColor = mobjTxtBoxBackColor
            Me.lblDifference.Visible = mboolDifferenceVisible

            Me.lblXTopic.Text = Me.mstrTopic

            ' _Fuel is read from the combo only while it is Nothing. After that, the cached fuel
            ' decides the combo selection, and only cboFuel_SelectedValueChanged replaces it.
            If (IsNothing(_Fuel)) Then _Fuel = Fuels.SearchFuel(cboFuel.SelectedItem)

            ' With no fuel found, all three labels show the -1 marker produced by FormatNumber.
            If (IsNothing(_Fuel)) Then
                lblBase.Text = UtilModule.FormatNumber(-1)
                lblProposed.Text = UtilModule.FormatNumber(-1)
                lblDifference.Text = UtilModule.FormatNumber(-1)
            Else
                cboFuel.SelectedItem = _Fuel.Name

                ' A negative or invalid efficiency leaves the labels showing their previous text.
                If Efficiency < 0 Or Not IsValidNumber(Efficiency) Then
                    Exit Sub
                End If

                Me.txtEfficiency.Text = UtilModule.FormatNumber(Efficiency)
                Dim TotalCostBase As Decimal = 0.0
                ' Each cost is computed only when its value and the efficiency pass
                ' IsValidDenominator. If a check fails, that total stays 0 and its label shows the
                ' -1 marker.
                If IsValidDenominator(Me.mdecBaseValue) And IsValidDenominator(Efficiency) Then
                    TotalCostBase = CalculateCost(Me.mdecBaseValue, _Fuel, Efficiency)
                    Me.lblBase.Text = UtilModule.FormatNumber(TotalCostBase, 0)
                Else
                    Me.lblBase.Text = UtilModule.FormatNumber(-1)
                End If
                Dim TotalCostProposed As Decimal = 0.0
                If IsValidDenominator(Me.mdecProposedValue) And IsValidDenominator(Efficiency) Then
                    TotalCostProposed = CalculateCost(Me.mdecProposedValue, _Fuel, Efficiency)
                    Me.lblProposed.Text = UtilModule.FormatNumber(TotalCostProposed, 0)
                Else
                    Me.lblProposed.Text = UtilModule.FormatNumber(-1)
                End If

                ' The difference is taken from the computed totals, proposed minus base, not from
                ' the Difference property. Example: base 1971 and proposed 1500 give -471.
                If AreValidNumbers(mdecBaseValue, Me.mdecProposedValue) And IsValidDenominator(Efficiency) Then
                    Dim TotalCostDifference As Decimal = TotalCostProposed - TotalCostBase
                    Me.lblDifference.Text = UtilModule.FormatNumber(TotalCostDifference, 0)
                Else
                    Me.lblDifference.Text = UtilModule.FormatNumber(-1)
                End If

                Me.Refresh()
                mboolIsDisplaying = False
            End If
        End Sub

        ''' <summary>
        ''' Returns Value × fuel cost in $/GJ × (100 / Efficiency) × 3600 × 8760 / 1,000,000, or -1
        ''' when IsValidNumber rejects Value. Fuel must not be Nothing and Efficiency must not be
        ''' zero; Display checks both before calling. Example: Value 10, cost 5 $/GJ, efficiency 80
        ''' gives 10 × 5 = 50, × 1.25 = 62.5, × 3600 = 225,000, × 8760 = 1,971,000,000, and /
        ''' 1,000,000 = 1971.
        ''' </summary>
        Public Shared Function CalculateCost(ByVal Value As Decimal, ByVal Fuel As IFuel, ByVal Efficiency As Decimal) As Decimal
            Dim R As Decimal
            If (IsValidNumber(Value)) Then
                ' 3600 × 8760 is the number of seconds in a 365-day year. This turns a per-second
                ' rate into a yearly total, and dividing by the efficiency fraction raises the
                ' cost for lower efficiencies.
                R = ((Value * Fuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule)) * (1 / (Efficiency / 100)) * 3600 * 8760) / 1000000
            Else
                R = -1
            End If

            Return R
        End Function

        ''' <summary>
        ''' Shows the hand cursor over the whole row while the pointer is on it, and puts the
        ''' default cursor back when the pointer leaves.
        ''' </summary>
        Private Sub LineOver(ByVal IsOver As Boolean)
            Me.mboolIsResizing = True

            Dim Value As System.Windows.Forms.Cursor
            If IsOver Then
                Value = System.Windows.Forms.Cursors.Hand
            Else
                Value = System.Windows.Forms.Cursors.Default
            End If

            System.Windows.Forms.Cursor.Current = Value
            Me.Cursor = Value
            lblXTopic.Cursor = Value
            lblBase.Cursor = Value
            lblProposed.Cursor = Value
            lblDifference.Cursor = Value

            Me.mboolIsResizing = False
        End Sub

        ''' <summary>
        ''' When IsLink is set, the link area starts at character 0 with length Label.Width.
        ''' Otherwise a zero-length area removes the link.
        ''' </summary>
        Private Sub CustomizeLinkLabel(ByRef Label As LinkLabel, IsLink As Boolean)
            If (IsLink) Then
                Label.LinkArea = New LinkArea(0, Label.Width)
            Else
                Label.LinkArea = New LinkArea(0, 0)
            End If
        End Sub

        ''' <summary>
        ''' Shadows the base method so that property setters only store their values while layout is
        ''' suspended, which lets a caller set several properties with one redraw at the end.
        ''' </summary>
        Public Shadows Sub SuspendLayout()
            Me.mboolPerformLayout = False
            MyBase.SuspendLayout()
        End Sub

        ''' <summary>
        ''' The flag is turned back on before the optional Display so that the redraw is not
        ''' skipped. The default of False only re-enables later setter redraws.
        ''' </summary>
        Public Overloads Sub ResumeLayout(Optional ByVal performLayout As Boolean = False)
            Me.mboolPerformLayout = True
            If performLayout Then Me.Display()
            MyBase.ResumeLayout(performLayout)
        End Sub
#End Region

#Region "Event Handler"
        Private Sub On_MouseEnter(sender As Object, e As System.EventArgs)
            Me.LineOver(True)
        End Sub

        Private Sub On_MouseLeave(sender As Object, e As System.EventArgs)
            Me.LineOver(False)
        End Sub

        ''' <summary>
        ''' Handlers are attached here, after construction, so selection and text changes made while
        ''' building the control raise no FuelChanged or EfficiencyChanged.
        ''' </summary>
        Private Sub ucLineNode_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
            Me.RemoveEventHandler()
            Me.InitializeEventHandler()
        End Sub

        ''' <summary>
        ''' Despite its name, this runs on LostFocus and from Key_Pressed on Enter, not on every
        ''' text change.
        ''' </summary>
        Private Sub txtEfficiency_TextChanged(sender As Object, e As EventArgs)
            Dim Tempo As Decimal = -1
            ' Text that does not parse leaves the previous efficiency in place, raises no event
            ' and does not redraw.
            If Decimal.TryParse(txtEfficiency.Text, Tempo) Then
                Me.mdecEfficiency = Tempo
                RaiseEvent EfficiencyChanged(Me.mdecEfficiency)
                Me.Display()
            End If
        End Sub

        ''' <summary>
        ''' Replaces the cached fuel with the new selection, tells listeners, and then redraws so
        ''' the costs use the new fuel price.
        ''' </summary>
        Private Sub cboFuel_SelectedValueChanged(sender As Object, e As EventArgs)
            _Fuel = Fuels.SearchFuel(cboFuel.SelectedItem)
            RaiseEvent FuelChanged(_Fuel)
            Me.Display()
        End Sub
#End Region

    End Class
End Namespace
