Namespace HeatExchange.PinchII.NetworkForm
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class CreateNetworkBoxWin32
        Inherits System.Windows.Forms.Form

        'Form overrides dispose to clean up the component list.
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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CreateNetworkBoxWin32))
            Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
            Me.SuspendLayout()
            '
            'ElementHost1
            '
            resources.ApplyResources(Me.ElementHost1, "ElementHost1")
            Me.ElementHost1.Name = "ElementHost1"
            Me.ElementHost1.Child = Nothing
            '
            'CreateNetworkBoxWin32
            '
            resources.ApplyResources(Me, "$this")
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.ElementHost1)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "CreateNetworkBoxWin32"
            Me.ShowIcon = False
            Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    End Class
End Namespace
