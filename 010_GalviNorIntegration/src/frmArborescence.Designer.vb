Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArborescence
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Node1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Plant")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArborescence))
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.Test = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Test1 = New System.Windows.Forms.ToolStripMenuItem
        Me.argg = New System.Windows.Forms.ToolStripMenuItem
        Me.ohh = New System.Windows.Forms.ToolStripMenuItem
        Me.blabla = New System.Windows.Forms.ToolStripMenuItem
        Me.blabla32 = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.CNetHelpProvider = New System.Windows.Forms.HelpProvider
        Me.Test.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.SystemColors.Window
        Me.TreeView1.ContextMenuStrip = Me.Test
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CNetHelpProvider.SetHelpKeyword(Me.TreeView1, "ProcessStreams_Form_frmArborescence.htm#frmArborescence_TreeView1")
        Me.CNetHelpProvider.SetHelpNavigator(Me.TreeView1, System.Windows.Forms.HelpNavigator.Topic)
        Me.TreeView1.HideSelection = False
        Me.TreeView1.ImageKey = "ProcessStreamIco_16x16px.png"
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Node1.BackColor = System.Drawing.Color.Transparent
        Node1.Name = "Node1"
        Node1.Text = "Plant"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {Node1})
        Me.TreeView1.SelectedImageKey = "ProcessStreamIco_16x16px.png"
        Me.CNetHelpProvider.SetShowHelp(Me.TreeView1, True)
        Me.TreeView1.Size = New System.Drawing.Size(599, 579)
        Me.TreeView1.TabIndex = 1
        '
        'Test
        '
        Me.Test.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Test1, Me.argg, Me.ohh})
        Me.Test.Name = "Test"
        Me.Test.Size = New System.Drawing.Size(110, 70)
        '
        'Test1
        '
        Me.Test1.Name = "Test1"
        Me.Test1.Size = New System.Drawing.Size(109, 22)
        Me.Test1.Text = "test"
        '
        'argg
        '
        Me.argg.Name = "argg"
        Me.argg.Size = New System.Drawing.Size(109, 22)
        Me.argg.Text = "argg"
        '
        'ohh
        '
        Me.ohh.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.blabla, Me.blabla32})
        Me.ohh.Name = "ohh"
        Me.ohh.Size = New System.Drawing.Size(109, 22)
        Me.ohh.Text = "ohhh"
        '
        'blabla
        '
        Me.blabla.Name = "blabla"
        Me.blabla.Size = New System.Drawing.Size(133, 22)
        Me.blabla.Text = "adfadf"
        '
        'blabla32
        '
        Me.blabla32.Name = "blabla32"
        Me.blabla32.Size = New System.Drawing.Size(133, 22)
        Me.blabla32.Text = "eqwrqwer"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "IconeGenerale_16x16.png")
        Me.ImageList1.Images.SetKeyName(1, "GeneralInformation_16x16px.png")
        Me.ImageList1.Images.SetKeyName(2, "Document_16x16px.png")
        Me.ImageList1.Images.SetKeyName(3, "folder_closed_16x16px.png")
        Me.ImageList1.Images.SetKeyName(4, "folder_open_16x16px.png")
        Me.ImageList1.Images.SetKeyName(5, "Compressor_Air_16x16px.png")
        Me.ImageList1.Images.SetKeyName(6, "CoolingSystem_16x16px.png")
        Me.ImageList1.Images.SetKeyName(7, "Compressor_Refri_16x16px.png")
        Me.ImageList1.Images.SetKeyName(8, "Desuperheater_16x16px.png")
        Me.ImageList1.Images.SetKeyName(9, "Oilcooler_16x16px.png")
        Me.ImageList1.Images.SetKeyName(10, "Subcooler_16x16px.png")
        Me.ImageList1.Images.SetKeyName(11, "Supercharger_16x16px.png")
        Me.ImageList1.Images.SetKeyName(12, "Boiler_16x16px.png")
        Me.ImageList1.Images.SetKeyName(13, "Deaerator_16x16px.png")
        Me.ImageList1.Images.SetKeyName(14, "Feedwater_16x16px.png")
        Me.ImageList1.Images.SetKeyName(15, "Blowdown_16x16px.png")
        Me.ImageList1.Images.SetKeyName(16, "Economizer_16x16px.png")
        Me.ImageList1.Images.SetKeyName(17, "Flash_Recovery_16x16px.png")
        Me.ImageList1.Images.SetKeyName(18, "Report_16x16.png")
        Me.ImageList1.Images.SetKeyName(19, "HeatRecovery_16x16px.png")
        Me.ImageList1.Images.SetKeyName(20, "ProcessHeating_16x16px.png")
        Me.ImageList1.Images.SetKeyName(21, "Four_16x16.png")
        '
        'CNetHelpProvider
        '
        Me.CNetHelpProvider.HelpNamespace = "ProcessStreams.chm"
        '
        'frmArborescence
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TreeView1)
        Me.CNetHelpProvider.SetHelpKeyword(Me, "ProcessStreams_Form_frmArborescence.htm")
        Me.CNetHelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "frmArborescence"
        Me.CNetHelpProvider.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(599, 579)
        Me.Test.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Test As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Test1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents argg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ohh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents blabla As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents blabla32 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CNetHelpProvider As System.Windows.Forms.HelpProvider
End Class
