Namespace Compression
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucCentralizedAftercooler
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCentralizedAftercooler))
        Me.gbCompressorsList = New System.Windows.Forms.GroupBox()
        Me.ucCompressorList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.tbTMaxCoolingWaterAir = New System.Windows.Forms.TextBox()
        Me.ControlToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbChecked = New System.Windows.Forms.CheckBox()
        Me.lbCentralizedAftercoolerName = New System.Windows.Forms.Label()
        Me.tbCoolingWaterFlowrate = New System.Windows.Forms.TextBox()
        Me.cboCoolingType = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbInitialCoolingWaterAirTemp = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbCompressedAirTempAfterCA = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.gbCompressorsList.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbCompressorsList
        '
        Me.gbCompressorsList.AutoSize = True
        Me.gbCompressorsList.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.gbCompressorsList.BackColor = System.Drawing.Color.Transparent
        Me.gbCompressorsList.Controls.Add(Me.ucCompressorList)
        Me.gbCompressorsList.Location = New System.Drawing.Point(8, 205)
        Me.gbCompressorsList.MaximumSize = New System.Drawing.Size(259, 0)
        Me.gbCompressorsList.MinimumSize = New System.Drawing.Size(259, 35)
        Me.gbCompressorsList.Name = "gbCompressorsList"
        Me.gbCompressorsList.Size = New System.Drawing.Size(259, 136)
        Me.gbCompressorsList.TabIndex = 63
        Me.gbCompressorsList.TabStop = False
        Me.gbCompressorsList.Text = "Compressor(s) associated with this centralized aftercooler"
        '
        'ucCompressorList
        '
        Me.ucCompressorList.AllItems = CType(resources.GetObject("ucCompressorList.AllItems"), System.Collections.Generic.List(Of String))
        Me.ucCompressorList.AutoScroll = True
        Me.ucCompressorList.BackColor = System.Drawing.SystemColors.Control
        Me.ucCompressorList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ucCompressorList.CheckedItems = CType(resources.GetObject("ucCompressorList.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.ucCompressorList.DisabledItems = CType(resources.GetObject("ucCompressorList.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.ucCompressorList.Location = New System.Drawing.Point(6, 38)
        Me.ucCompressorList.Margin = New System.Windows.Forms.Padding(0)
        Me.ucCompressorList.Name = "ucCompressorList"
        Me.ucCompressorList.Size = New System.Drawing.Size(248, 82)
        Me.ucCompressorList.TabIndex = 7
        '
        'tbTMaxCoolingWaterAir
        '
        Me.tbTMaxCoolingWaterAir.Location = New System.Drawing.Point(149, 96)
        Me.tbTMaxCoolingWaterAir.Name = "tbTMaxCoolingWaterAir"
        Me.tbTMaxCoolingWaterAir.Size = New System.Drawing.Size(59, 20)
        Me.tbTMaxCoolingWaterAir.TabIndex = 4
        Me.tbTMaxCoolingWaterAir.Tag = "base"
        Me.tbTMaxCoolingWaterAir.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ControlToolTip
        '
        Me.ControlToolTip.AutomaticDelay = 300
        Me.ControlToolTip.AutoPopDelay = 3000
        Me.ControlToolTip.InitialDelay = 300
        Me.ControlToolTip.ReshowDelay = 0
        '
        'cbChecked
        '
        Me.cbChecked.AutoSize = True
        Me.cbChecked.Location = New System.Drawing.Point(14, 0)
        Me.cbChecked.Name = "cbChecked"
        Me.cbChecked.Size = New System.Drawing.Size(15, 14)
        Me.cbChecked.TabIndex = 1
        Me.cbChecked.UseVisualStyleBackColor = True
        '
        'lbCentralizedAftercoolerName
        '
        Me.lbCentralizedAftercoolerName.AutoSize = True
        Me.lbCentralizedAftercoolerName.Location = New System.Drawing.Point(137, 20)
        Me.lbCentralizedAftercoolerName.Name = "lbCentralizedAftercoolerName"
        Me.lbCentralizedAftercoolerName.Size = New System.Drawing.Size(39, 13)
        Me.lbCentralizedAftercoolerName.TabIndex = 66
        Me.lbCentralizedAftercoolerName.Text = "Label1"
        '
        'tbCoolingWaterFlowrate
        '
        Me.tbCoolingWaterFlowrate.Location = New System.Drawing.Point(149, 122)
        Me.tbCoolingWaterFlowrate.Name = "tbCoolingWaterFlowrate"
        Me.tbCoolingWaterFlowrate.ReadOnly = True
        Me.tbCoolingWaterFlowrate.Size = New System.Drawing.Size(59, 20)
        Me.tbCoolingWaterFlowrate.TabIndex = 5
        Me.tbCoolingWaterFlowrate.Tag = "base"
        Me.tbCoolingWaterFlowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboCoolingType
        '
        Me.cboCoolingType.FormattingEnabled = True
        Me.cboCoolingType.Location = New System.Drawing.Point(149, 43)
        Me.cboCoolingType.Name = "cboCoolingType"
        Me.cboCoolingType.Size = New System.Drawing.Size(105, 21)
        Me.cboCoolingType.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.tbInitialCoolingWaterAirTemp)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.tbCompressedAirTempAfterCA)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.tbCoolingWaterFlowrate)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.tbTMaxCoolingWaterAir)
        Me.GroupBox1.Controls.Add(Me.cboCoolingType)
        Me.GroupBox1.Controls.Add(Me.lbCentralizedAftercoolerName)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(259, 181)
        Me.GroupBox1.TabIndex = 170
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Centralized aftercooler information"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(214, 154)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 13)
        Me.Label9.TabIndex = 174
        Me.Label9.Text = "°C"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(3, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 13)
        Me.Label8.TabIndex = 170
        Me.Label8.Text = "Tin cooling water/air "
        '
        'tbInitialCoolingWaterAirTemp
        '
        Me.tbInitialCoolingWaterAirTemp.Location = New System.Drawing.Point(149, 70)
        Me.tbInitialCoolingWaterAirTemp.Name = "tbInitialCoolingWaterAirTemp"
        Me.tbInitialCoolingWaterAirTemp.Size = New System.Drawing.Size(59, 20)
        Me.tbInitialCoolingWaterAirTemp.TabIndex = 3
        Me.tbInitialCoolingWaterAirTemp.Tag = "base"
        Me.tbInitialCoolingWaterAirTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(214, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 13)
        Me.Label7.TabIndex = 171
        Me.Label7.Text = "°C"
        '
        'tbCompressedAirTempAfterCA
        '
        Me.tbCompressedAirTempAfterCA.Location = New System.Drawing.Point(149, 148)
        Me.tbCompressedAirTempAfterCA.Name = "tbCompressedAirTempAfterCA"
        Me.tbCompressedAirTempAfterCA.Size = New System.Drawing.Size(59, 20)
        Me.tbCompressedAirTempAfterCA.TabIndex = 6
        Me.tbCompressedAirTempAfterCA.Tag = "base"
        Me.tbCompressedAirTempAfterCA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(214, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(18, 13)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "°C"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "Tout cooling water/air"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 166
        Me.Label4.Text = "Cooling type"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(214, 125)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 168
        Me.Label5.Text = "kg/min"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 125)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(130, 13)
        Me.Label6.TabIndex = 169
        Me.Label6.Text = "Cooling water/air flow rate"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(3, 151)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(154, 39)
        Me.Label10.TabIndex = 173
        Me.Label10.Text = "Compressed air temperature after centralized aftercooler"
        '
        'ucCentralizedAftercooler
        '
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.cbChecked)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbCompressorsList)
        Me.Name = "ucCentralizedAftercooler"
        Me.Size = New System.Drawing.Size(270, 344)
        Me.gbCompressorsList.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbCompressorsList As GroupBox
    Friend WithEvents tbTMaxCoolingWaterAir As TextBox
    Friend WithEvents ControlToolTip As ToolTip
    Friend WithEvents cbChecked As CheckBox
    Friend WithEvents lbCentralizedAftercoolerName As Label
    Friend WithEvents tbCoolingWaterFlowrate As TextBox
    Friend WithEvents cboCoolingType As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents tbInitialCoolingWaterAirTemp As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents tbCompressedAirTempAfterCA As TextBox
    Friend WithEvents ucCompressorList As BaseFramework.CustomControl.CheckableEquipments
End Class
End Namespace
