Namespace HeatExchange.PinchI
Partial Class ExchangerGrid
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.panelLegend = New System.Windows.Forms.Panel()
        Me.panelHot = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.panelCold = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PanelImport = New System.Windows.Forms.Panel()
        Me.PanelDTMin = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PanelEffluent = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.panelHot2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.panelCold2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbDTMin = New System.Windows.Forms.TextBox()
        Me.lbDTMin = New System.Windows.Forms.Label()
        Me.cboFilter = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HxGrid = New XPTable.Models.Table()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.UcCoolDTMin = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdRemove = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cmdAdd = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cmdHeatExchangerDetails = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.panelLegend.SuspendLayout()
        Me.PanelImport.SuspendLayout()
        Me.PanelDTMin.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.HxGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelLegend
        '
        Me.panelLegend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelLegend.AutoSize = True
        Me.panelLegend.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panelLegend.Controls.Add(Me.panelHot)
        Me.panelLegend.Controls.Add(Me.Label3)
        Me.panelLegend.Controls.Add(Me.panelCold)
        Me.panelLegend.Controls.Add(Me.Label7)
        Me.panelLegend.Location = New System.Drawing.Point(693, 3)
        Me.panelLegend.Name = "panelLegend"
        Me.panelLegend.Size = New System.Drawing.Size(181, 17)
        Me.panelLegend.TabIndex = 797
        '
        'panelHot
        '
        Me.panelHot.BackColor = System.Drawing.Color.Firebrick
        Me.panelHot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelHot.Location = New System.Drawing.Point(3, 5)
        Me.panelHot.Name = "panelHot"
        Me.panelHot.Size = New System.Drawing.Size(9, 9)
        Me.panelHot.TabIndex = 790
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 792
        Me.Label3.Text = "Hot stream"
        '
        'panelCold
        '
        Me.panelCold.BackColor = System.Drawing.Color.CornflowerBlue
        Me.panelCold.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelCold.Location = New System.Drawing.Point(101, 5)
        Me.panelCold.Name = "panelCold"
        Me.panelCold.Size = New System.Drawing.Size(9, 9)
        Me.panelCold.TabIndex = 791
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(116, 2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 793
        Me.Label7.Text = "Cold stream"
        '
        'PanelImport
        '
        Me.PanelImport.Controls.Add(Me.cmdRemove)
        Me.PanelImport.Controls.Add(Me.cmdAdd)
        Me.PanelImport.Controls.Add(Me.cmdHeatExchangerDetails)
        Me.PanelImport.Controls.Add(Me.panelLegend)
        Me.PanelImport.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelImport.Location = New System.Drawing.Point(0, 0)
        Me.PanelImport.Name = "PanelImport"
        Me.PanelImport.Size = New System.Drawing.Size(877, 28)
        Me.PanelImport.TabIndex = 0
        Me.PanelImport.TabStop = True
        '
        'PanelDTMin
        '
        Me.PanelDTMin.Controls.Add(Me.UcCoolDTMin)
        Me.PanelDTMin.Controls.Add(Me.Panel2)
        Me.PanelDTMin.Controls.Add(Me.tbDTMin)
        Me.PanelDTMin.Controls.Add(Me.lbDTMin)
        Me.PanelDTMin.Controls.Add(Me.cboFilter)
        Me.PanelDTMin.Controls.Add(Me.Label11)
        Me.PanelDTMin.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDTMin.Location = New System.Drawing.Point(0, 28)
        Me.PanelDTMin.Name = "PanelDTMin"
        Me.PanelDTMin.Size = New System.Drawing.Size(877, 52)
        Me.PanelDTMin.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel2.Controls.Add(Me.PanelEffluent)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.panelHot2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.panelCold2)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(3, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(225, 49)
        Me.Panel2.TabIndex = 811
        '
        'PanelEffluent
        '
        Me.PanelEffluent.BackColor = System.Drawing.Color.ForestGreen
        Me.PanelEffluent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelEffluent.Location = New System.Drawing.Point(3, 35)
        Me.PanelEffluent.Name = "PanelEffluent"
        Me.PanelEffluent.Size = New System.Drawing.Size(9, 9)
        Me.PanelEffluent.TabIndex = 813
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(18, 33)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 13)
        Me.Label9.TabIndex = 814
        Me.Label9.Text = "Effluent stream"
        '
        'panelHot2
        '
        Me.panelHot2.BackColor = System.Drawing.Color.Firebrick
        Me.panelHot2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelHot2.Location = New System.Drawing.Point(3, 5)
        Me.panelHot2.Name = "panelHot2"
        Me.panelHot2.Size = New System.Drawing.Size(9, 9)
        Me.panelHot2.TabIndex = 790
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 792
        Me.Label1.Text = "Hot stream"
        '
        'panelCold2
        '
        Me.panelCold2.BackColor = System.Drawing.Color.CornflowerBlue
        Me.panelCold2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelCold2.Location = New System.Drawing.Point(3, 20)
        Me.panelCold2.Name = "panelCold2"
        Me.panelCold2.Size = New System.Drawing.Size(9, 9)
        Me.panelCold2.TabIndex = 791
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 793
        Me.Label2.Text = "Cold stream"
        '
        'tbDTMin
        '
        Me.tbDTMin.Location = New System.Drawing.Point(627, 15)
        Me.tbDTMin.Name = "tbDTMin"
        Me.tbDTMin.Size = New System.Drawing.Size(47, 20)
        Me.tbDTMin.TabIndex = 1
        Me.tbDTMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbDTMin
        '
        Me.lbDTMin.BackColor = System.Drawing.Color.Transparent
        Me.lbDTMin.Location = New System.Drawing.Point(412, 0)
        Me.lbDTMin.Name = "lbDTMin"
        Me.lbDTMin.Size = New System.Drawing.Size(164, 31)
        Me.lbDTMin.TabIndex = 808
        Me.lbDTMin.Text = "Minimum temperature approach (ΔTmin)"
        '
        'cboFilter
        '
        Me.cboFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter.FormattingEnabled = True
        Me.cboFilter.Items.AddRange(New Object() {"Composite", "Grand composite", "Supertarget hot", "Supertarget cold"})
        Me.cboFilter.Location = New System.Drawing.Point(269, 15)
        Me.cboFilter.Name = "cboFilter"
        Me.cboFilter.Size = New System.Drawing.Size(137, 21)
        Me.cboFilter.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(234, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 13)
        Me.Label11.TabIndex = 806
        Me.Label11.Text = "View"
        '
        'HxGrid
        '
        Me.HxGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.HxGrid.EnableToolTips = True
        Me.HxGrid.GridColor = System.Drawing.Color.Red
        Me.HxGrid.GridLines = XPTable.Models.GridLines.Both
        Me.HxGrid.HideSelection = True
        Me.HxGrid.Location = New System.Drawing.Point(3, 153)
        Me.HxGrid.MultiSelect = True
        Me.HxGrid.Name = "HxGrid"
        Me.HxGrid.NoItemsText = "There are no heat exchangers"
        Me.HxGrid.ScrollBarHPosition = 0
        Me.HxGrid.SelectionStyle = XPTable.Models.SelectionStyle.Grid
        Me.HxGrid.Size = New System.Drawing.Size(871, 148)
        Me.HxGrid.SortedColumnBackColor = System.Drawing.Color.Transparent
        Me.HxGrid.TabIndex = 2
        Me.HxGrid.Text = "Heat Exchangers"
        '
        'PanelTop
        '
        Me.PanelTop.AutoSize = True
        Me.PanelTop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelTop.Controls.Add(Me.PanelDTMin)
        Me.PanelTop.Controls.Add(Me.PanelImport)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(877, 80)
        Me.PanelTop.TabIndex = 3
        '
        'UcCoolDTMin
        '
        Me.UcCoolDTMin.ColorTheme = GalviNor.Util.Form.ColorThemeType.Office2007
        Me.UcCoolDTMin.ConserveDefaultValue = False
        Me.UcCoolDTMin.DefaultValue = "°C"
        Me.UcCoolDTMin.IgnoreComboBox = False
        Me.UcCoolDTMin.Location = New System.Drawing.Point(570, 15)
        Me.UcCoolDTMin.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolDTMin.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolDTMin.Name = "UcCoolDTMin"
        Me.UcCoolDTMin.ReadOnly = True
        Me.UcCoolDTMin.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolDTMin.TabIndex = 816
        '
        'cmdRemove
        '
        Me.cmdRemove.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdRemove.ForeColor = System.Drawing.Color.Black
        Me.cmdRemove.Location = New System.Drawing.Point(74, 2)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(62, 23)
        Me.cmdRemove.TabIndex = 800
        Me.cmdRemove.Text = "Remove"
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdAdd.ForeColor = System.Drawing.Color.Black
        Me.cmdAdd.Location = New System.Drawing.Point(6, 2)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(62, 23)
        Me.cmdAdd.TabIndex = 799
        Me.cmdAdd.Text = "Add"
        '
        'cmdHeatExchangerDetails
        '
        Me.cmdHeatExchangerDetails.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdHeatExchangerDetails.ForeColor = System.Drawing.Color.Black
        Me.cmdHeatExchangerDetails.Location = New System.Drawing.Point(152, 2)
        Me.cmdHeatExchangerDetails.Name = "cmdHeatExchangerDetails"
        Me.cmdHeatExchangerDetails.Size = New System.Drawing.Size(190, 23)
        Me.cmdHeatExchangerDetails.TabIndex = 798
        Me.cmdHeatExchangerDetails.Text = "Heat exchanger details..."
        '
        'ExchangerGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.HxGrid)
        Me.MinimumSize = New System.Drawing.Size(360, 180)
        Me.Name = "ExchangerGrid"
        Me.Size = New System.Drawing.Size(877, 304)
        Me.panelLegend.ResumeLayout(False)
        Me.panelLegend.PerformLayout()
        Me.PanelImport.ResumeLayout(False)
        Me.PanelImport.PerformLayout()
        Me.PanelDTMin.ResumeLayout(False)
        Me.PanelDTMin.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.HxGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HxGrid As XPTable.Models.Table
    Friend WithEvents panelLegend As System.Windows.Forms.Panel
    Friend WithEvents panelHot As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents panelCold As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PanelImport As System.Windows.Forms.Panel
    Friend WithEvents PanelDTMin As System.Windows.Forms.Panel
    Friend WithEvents tbDTMin As System.Windows.Forms.TextBox
    Friend WithEvents lbDTMin As System.Windows.Forms.Label
    Friend WithEvents cboFilter As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents panelHot2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents panelCold2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelEffluent As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents UcCoolDTMin As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents cmdAdd As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents cmdHeatExchangerDetails As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents cmdRemove As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton

    Public Event ValidationError As ValidationErrorEventHandler
    Public Event RowUpdated As RowUpdatedEventHandler
    Public Event RowAdded As RowAddedEventHandler
End Class
End Namespace
