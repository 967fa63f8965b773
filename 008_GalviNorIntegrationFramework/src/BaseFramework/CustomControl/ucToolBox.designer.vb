Namespace BaseFramework.CustomControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucToolBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing Then
                GalviNor.Util.UtilModule.RemoveAllHandlers(Me)
                If FlowLayoutPanel1 IsNot Nothing Then
                    Dim ctrls(FlowLayoutPanel1.Controls.Count - 1) As Control
                    FlowLayoutPanel1.Controls.CopyTo(ctrls, 0)
                    For Each ctrl As Control In ctrls
                        Dim btn As RibbonStyle.RibbonMenuButton = TryCast(ctrl, RibbonStyle.RibbonMenuButton)
                        If btn IsNot Nothing Then
                            RemoveHandler btn.Click, AddressOf Item_Click
                        End If
                        GalviNor.Util.UtilModule.RemoveAllHandlers(btn)

                        If ctrl.InvokeRequired Then
                            Dim cb As New DisposeCallback(AddressOf DisposeCB)
                            Me.Invoke(cb, ctrl)
                        Else
                            ctrl.Dispose()
                        End If
                    Next
                    If FlowLayoutPanel1.InvokeRequired Then
                        Dim cb As New DisposeCallback(AddressOf DisposeCB)
                        Me.Invoke(cb, FlowLayoutPanel1)
                    Else
                        FlowLayoutPanel1.Dispose()
                    End If
                    FlowLayoutPanel1.Controls.Clear()
                End If
                If RibbonMenuButton1 IsNot Nothing Then
                    RibbonMenuButton1.Dispose()
                    RibbonMenuButton1 = Nothing
                End If
                If ribbonMenuButton17 IsNot Nothing Then
                    ribbonMenuButton17.Dispose()
                    ribbonMenuButton17 = Nothing
                End If
                If ribbonMenuButton18 IsNot Nothing Then
                    ribbonMenuButton18.Dispose()
                    ribbonMenuButton18 = Nothing
                End If
                If RibbonMenuButton2 IsNot Nothing Then
                    RibbonMenuButton2.Dispose()
                    RibbonMenuButton2 = Nothing
                End If
                If ribbonMenuButton3 IsNot Nothing Then
                    ribbonMenuButton3.Dispose()
                    ribbonMenuButton3 = Nothing
                End If
                If marrItems IsNot Nothing Then
                    Dim item As ToolBoxItem = Nothing
                    For Each ky As String In marrItems.Keys
                        item = marrItems(ky)
                        item.Image = Nothing
                    Next
                    marrItems.Clear()
                End If
                ItemClickEvent = Nothing
            End If
            If disposing AndAlso components IsNot Nothing Then
                Dim collectedDisposables As Stack(Of System.IDisposable) = New Stack(Of System.IDisposable)()
                Dim disposer As System.ComponentModel.IComponent
                For Each disposer In components.Components

                    ' Remove event handlers on members:
                    GalviNor.Util.UtilModule.RemoveAllHandlers(disposer)
                    If TypeOf disposer Is System.IDisposable Then

                        ' Queue for disposal (dispose in stack order):
                        collectedDisposables.Push(CType(disposer, System.IDisposable))
                    End If
                Next
                Do While collectedDisposables.Count > 0
                    disposer = CType(collectedDisposables.Pop(), System.ComponentModel.IComponent)
                    disposer.Dispose()
                Loop
                components.Dispose()
            End If
        Finally
            FlowLayoutPanel1 = Nothing : marrItems = Nothing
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucToolBox))
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ribbonMenuButton3 = New RibbonStyle.RibbonMenuButton()
        Me.ribbonMenuButton17 = New RibbonStyle.RibbonMenuButton()
        Me.ribbonMenuButton18 = New RibbonStyle.RibbonMenuButton()
        Me.RibbonMenuButton1 = New RibbonStyle.RibbonMenuButton()
        Me.RibbonMenuButton2 = New RibbonStyle.RibbonMenuButton()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.FlowLayoutPanel1.Controls.Add(Me.ribbonMenuButton3)
        Me.FlowLayoutPanel1.Controls.Add(Me.ribbonMenuButton17)
        Me.FlowLayoutPanel1.Controls.Add(Me.ribbonMenuButton18)
        Me.FlowLayoutPanel1.Controls.Add(Me.RibbonMenuButton1)
        Me.FlowLayoutPanel1.Controls.Add(Me.RibbonMenuButton2)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(319, 150)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'ribbonMenuButton3
        '
        Me.ribbonMenuButton3.Arrow = RibbonStyle.RibbonMenuButton.e_arrow.none
        Me.ribbonMenuButton3.BackColor = System.Drawing.Color.Transparent
        Me.ribbonMenuButton3.ColorBase = System.Drawing.Color.LightSkyBlue
        Me.ribbonMenuButton3.ColorBaseStroke = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(41, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(76, Byte), Integer))
        Me.ribbonMenuButton3.ColorOn = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.ribbonMenuButton3.ColorOnStroke = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.ribbonMenuButton3.ColorPress = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ribbonMenuButton3.ColorPressStroke = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ribbonMenuButton3.FadingSpeed = 20
        Me.ribbonMenuButton3.FlatAppearance.BorderSize = 0
        Me.ribbonMenuButton3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ribbonMenuButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ribbonMenuButton3.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.ribbonMenuButton3.GroupPos = RibbonStyle.RibbonMenuButton.e_groupPos.first
        Me.ribbonMenuButton3.Image = CType(resources.GetObject("ribbonMenuButton3.Image"), System.Drawing.Image)
        Me.ribbonMenuButton3.ImageLocation = RibbonStyle.RibbonMenuButton.e_imagelocation.Left
        Me.ribbonMenuButton3.ImageOffset = 4
        Me.ribbonMenuButton3.IsPressed = False
        Me.ribbonMenuButton3.KeepPress = False
        Me.ribbonMenuButton3.Location = New System.Drawing.Point(3, 3)
        Me.ribbonMenuButton3.MaxImageSize = New System.Drawing.Point(24, 24)
        Me.ribbonMenuButton3.MenuPos = New System.Drawing.Point(0, 0)
        Me.ribbonMenuButton3.Name = "ribbonMenuButton3"
        Me.ribbonMenuButton3.Radius = 8
        Me.ribbonMenuButton3.ShowBase = RibbonStyle.RibbonMenuButton.e_showbase.all
        Me.ribbonMenuButton3.Size = New System.Drawing.Size(72, 32)
        Me.ribbonMenuButton3.SplitButton = RibbonStyle.RibbonMenuButton.e_splitbutton.none
        Me.ribbonMenuButton3.SplitDistance = 0
        Me.ribbonMenuButton3.TabIndex = 67
        Me.ribbonMenuButton3.Text = "Boiler"
        Me.ribbonMenuButton3.Title = ""
        Me.ribbonMenuButton3.UseVisualStyleBackColor = True
        '
        'ribbonMenuButton17
        '
        Me.ribbonMenuButton17.Arrow = RibbonStyle.RibbonMenuButton.e_arrow.none
        Me.ribbonMenuButton17.AutoSize = True
        Me.ribbonMenuButton17.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ribbonMenuButton17.BackColor = System.Drawing.Color.Transparent
        Me.ribbonMenuButton17.ColorBase = System.Drawing.Color.Transparent
        Me.ribbonMenuButton17.ColorBaseStroke = System.Drawing.Color.Transparent
        Me.ribbonMenuButton17.ColorOn = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.ribbonMenuButton17.ColorOnStroke = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.ribbonMenuButton17.ColorPress = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ribbonMenuButton17.ColorPressStroke = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ribbonMenuButton17.FadingSpeed = 20
        Me.ribbonMenuButton17.FlatAppearance.BorderSize = 0
        Me.ribbonMenuButton17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ribbonMenuButton17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ribbonMenuButton17.ForeColor = System.Drawing.Color.DarkBlue
        Me.ribbonMenuButton17.GroupPos = RibbonStyle.RibbonMenuButton.e_groupPos.first
        Me.ribbonMenuButton17.Image = CType(resources.GetObject("ribbonMenuButton17.Image"), System.Drawing.Image)
        Me.ribbonMenuButton17.ImageLocation = RibbonStyle.RibbonMenuButton.e_imagelocation.Top
        Me.ribbonMenuButton17.ImageOffset = 4
        Me.ribbonMenuButton17.IsPressed = False
        Me.ribbonMenuButton17.KeepPress = False
        Me.ribbonMenuButton17.Location = New System.Drawing.Point(81, 3)
        Me.ribbonMenuButton17.MaxImageSize = New System.Drawing.Point(32, 32)
        Me.ribbonMenuButton17.MenuPos = New System.Drawing.Point(0, 0)
        Me.ribbonMenuButton17.Name = "ribbonMenuButton17"
        Me.ribbonMenuButton17.Radius = 8
        Me.ribbonMenuButton17.ShowBase = RibbonStyle.RibbonMenuButton.e_showbase.all
        Me.ribbonMenuButton17.Size = New System.Drawing.Size(72, 38)
        Me.ribbonMenuButton17.SplitButton = RibbonStyle.RibbonMenuButton.e_splitbutton.none
        Me.ribbonMenuButton17.SplitDistance = 0
        Me.ribbonMenuButton17.TabIndex = 66
        Me.ribbonMenuButton17.Text = "Deaerator"
        Me.ribbonMenuButton17.Title = ""
        Me.ribbonMenuButton17.UseVisualStyleBackColor = True
        '
        'ribbonMenuButton18
        '
        Me.ribbonMenuButton18.Arrow = RibbonStyle.RibbonMenuButton.e_arrow.none
        Me.ribbonMenuButton18.BackColor = System.Drawing.Color.Transparent
        Me.ribbonMenuButton18.ColorBase = System.Drawing.Color.LightSkyBlue
        Me.ribbonMenuButton18.ColorBaseStroke = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(41, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(76, Byte), Integer))
        Me.ribbonMenuButton18.ColorOn = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.ribbonMenuButton18.ColorOnStroke = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.ribbonMenuButton18.ColorPress = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ribbonMenuButton18.ColorPressStroke = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ribbonMenuButton18.FadingSpeed = 20
        Me.ribbonMenuButton18.FlatAppearance.BorderSize = 0
        Me.ribbonMenuButton18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ribbonMenuButton18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ribbonMenuButton18.ForeColor = System.Drawing.Color.Gray
        Me.ribbonMenuButton18.GroupPos = RibbonStyle.RibbonMenuButton.e_groupPos.first
        Me.ribbonMenuButton18.Image = CType(resources.GetObject("ribbonMenuButton18.Image"), System.Drawing.Image)
        Me.ribbonMenuButton18.ImageLocation = RibbonStyle.RibbonMenuButton.e_imagelocation.Left
        Me.ribbonMenuButton18.ImageOffset = 4
        Me.ribbonMenuButton18.IsPressed = False
        Me.ribbonMenuButton18.KeepPress = False
        Me.ribbonMenuButton18.Location = New System.Drawing.Point(159, 3)
        Me.ribbonMenuButton18.MaxImageSize = New System.Drawing.Point(24, 24)
        Me.ribbonMenuButton18.MenuPos = New System.Drawing.Point(0, 0)
        Me.ribbonMenuButton18.Name = "ribbonMenuButton18"
        Me.ribbonMenuButton18.Radius = 8
        Me.ribbonMenuButton18.ShowBase = RibbonStyle.RibbonMenuButton.e_showbase.all
        Me.ribbonMenuButton18.Size = New System.Drawing.Size(98, 40)
        Me.ribbonMenuButton18.SplitButton = RibbonStyle.RibbonMenuButton.e_splitbutton.none
        Me.ribbonMenuButton18.SplitDistance = 0
        Me.ribbonMenuButton18.TabIndex = 68
        Me.ribbonMenuButton18.Text = "Feewater"
        Me.ribbonMenuButton18.Title = "titre"
        Me.ribbonMenuButton18.UseVisualStyleBackColor = True
        '
        'RibbonMenuButton1
        '
        Me.RibbonMenuButton1.Arrow = RibbonStyle.RibbonMenuButton.e_arrow.none
        Me.RibbonMenuButton1.AutoSize = True
        Me.RibbonMenuButton1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RibbonMenuButton1.BackColor = System.Drawing.Color.Transparent
        Me.RibbonMenuButton1.ColorBase = System.Drawing.Color.Transparent
        Me.RibbonMenuButton1.ColorBaseStroke = System.Drawing.Color.Transparent
        Me.RibbonMenuButton1.ColorOn = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.RibbonMenuButton1.ColorOnStroke = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.RibbonMenuButton1.ColorPress = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RibbonMenuButton1.ColorPressStroke = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RibbonMenuButton1.FadingSpeed = 20
        Me.RibbonMenuButton1.FlatAppearance.BorderSize = 0
        Me.RibbonMenuButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RibbonMenuButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonMenuButton1.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.RibbonMenuButton1.GroupPos = RibbonStyle.RibbonMenuButton.e_groupPos.first
        Me.RibbonMenuButton1.ImageLocation = RibbonStyle.RibbonMenuButton.e_imagelocation.LeftOf
        Me.RibbonMenuButton1.ImageOffset = 4
        Me.RibbonMenuButton1.IsPressed = False
        Me.RibbonMenuButton1.KeepPress = False
        Me.RibbonMenuButton1.Location = New System.Drawing.Point(3, 49)
        Me.RibbonMenuButton1.MaxImageSize = New System.Drawing.Point(0, 0)
        Me.RibbonMenuButton1.MenuPos = New System.Drawing.Point(0, 0)
        Me.RibbonMenuButton1.Name = "RibbonMenuButton1"
        Me.RibbonMenuButton1.Radius = 8
        Me.RibbonMenuButton1.ShowBase = RibbonStyle.RibbonMenuButton.e_showbase.all
        Me.RibbonMenuButton1.Size = New System.Drawing.Size(268, 25)
        Me.RibbonMenuButton1.SplitButton = RibbonStyle.RibbonMenuButton.e_splitbutton.none
        Me.RibbonMenuButton1.SplitDistance = 0
        Me.RibbonMenuButton1.TabIndex = 69
        Me.RibbonMenuButton1.Text = "Import streams or heat exchangers from Excel"
        Me.RibbonMenuButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.RibbonMenuButton1.Title = "Import"
        Me.RibbonMenuButton1.UseVisualStyleBackColor = True
        '
        'RibbonMenuButton2
        '
        Me.RibbonMenuButton2.Arrow = RibbonStyle.RibbonMenuButton.e_arrow.none
        Me.RibbonMenuButton2.BackColor = System.Drawing.Color.Transparent
        Me.RibbonMenuButton2.ColorBase = System.Drawing.Color.Transparent
        Me.RibbonMenuButton2.ColorBaseStroke = System.Drawing.Color.Transparent
        Me.RibbonMenuButton2.ColorOn = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.RibbonMenuButton2.ColorOnStroke = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.RibbonMenuButton2.ColorPress = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RibbonMenuButton2.ColorPressStroke = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RibbonMenuButton2.FadingSpeed = 20
        Me.RibbonMenuButton2.FlatAppearance.BorderSize = 0
        Me.RibbonMenuButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RibbonMenuButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonMenuButton2.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.RibbonMenuButton2.GroupPos = RibbonStyle.RibbonMenuButton.e_groupPos.first
        Me.RibbonMenuButton2.ImageLocation = RibbonStyle.RibbonMenuButton.e_imagelocation.LeftOf
        Me.RibbonMenuButton2.ImageOffset = 4
        Me.RibbonMenuButton2.IsPressed = False
        Me.RibbonMenuButton2.KeepPress = False
        Me.RibbonMenuButton2.Location = New System.Drawing.Point(3, 80)
        Me.RibbonMenuButton2.MaxImageSize = New System.Drawing.Point(0, 0)
        Me.RibbonMenuButton2.MenuPos = New System.Drawing.Point(0, 0)
        Me.RibbonMenuButton2.Name = "RibbonMenuButton2"
        Me.RibbonMenuButton2.Radius = 8
        Me.RibbonMenuButton2.ShowBase = RibbonStyle.RibbonMenuButton.e_showbase.all
        Me.RibbonMenuButton2.Size = New System.Drawing.Size(265, 34)
        Me.RibbonMenuButton2.SplitButton = RibbonStyle.RibbonMenuButton.e_splitbutton.none
        Me.RibbonMenuButton2.SplitDistance = 0
        Me.RibbonMenuButton2.TabIndex = 70
        Me.RibbonMenuButton2.Text = "Extract heat exchangers from different module"
        Me.RibbonMenuButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.RibbonMenuButton2.Title = "Extract"
        Me.RibbonMenuButton2.UseVisualStyleBackColor = True
        '
        'ucToolBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "ucToolBox"
        Me.Size = New System.Drawing.Size(319, 150)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents ribbonMenuButton3 As RibbonStyle.RibbonMenuButton
    Private WithEvents ribbonMenuButton17 As RibbonStyle.RibbonMenuButton
    Private WithEvents ribbonMenuButton18 As RibbonStyle.RibbonMenuButton
    Private WithEvents RibbonMenuButton1 As RibbonStyle.RibbonMenuButton
    Private WithEvents RibbonMenuButton2 As RibbonStyle.RibbonMenuButton

End Class
End Namespace
