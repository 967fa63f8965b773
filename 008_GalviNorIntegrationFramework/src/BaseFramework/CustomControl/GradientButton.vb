' A button that remembers an inner-border colour and a text colour, swaps both to ControlDark
' while disabled, and restores the remembered pair when enabled again. The InnerBorderColor and
' ForeColor overrides record each value they are given unless mboolUpdatingEnableStatus is raised,
' and UpdateEnabledColor raises it only around the greyed assignments. ChangeRender applies theme
' colours and then reapplies the enabled state.
Namespace BaseFramework.CustomControl
Public Class GradientButton
    Implements Util.Form.IRenderControl

#Region "Field"
    Private mobjInnerBorderColor As System.Drawing.Color = MyBase.InnerBorderColor       'Contains the color of the border
    Private mobjForeColor As System.Drawing.Color = MyBase.ForeColor
    Private mboolUpdatingEnableStatus As Boolean = False    'Set to true when setting the forecolor and innerbordercolor in ChangeEnable
#End Region

#Region "Constructor"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region

#Region "InnerBorderColor"
    ''' <summary>
    ''' Hides the base property by name, so code that sets it through a base-class reference skips
    ''' the recording below.
    ''' </summary>
    Public Overloads Property InnerBorderColor() As System.Drawing.Color
        Get
            Return MyBase.InnerBorderColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.InnerBorderColor = value
            If Not Me.mboolUpdatingEnableStatus Then
                Me.mobjInnerBorderColor = value
            End If
        End Set
    End Property
#End Region

#Region "ForeColor"
    Public Overloads Property ForeColor() As System.Drawing.Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.ForeColor = value
            If Not Me.mboolUpdatingEnableStatus Then
                Me.mobjForeColor = value
            End If
        End Set
    End Property
#End Region

#Region "Enabled"
    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            ' The base value is set first because UpdateEnabledColor reads MyBase.Enabled; Refresh
            ' then repaints at once.
            MyBase.Enabled = value
            Me.UpdateEnabledColor()
            Me.Refresh()
        End Set
    End Property
#End Region

#Region "IRenderControl Interface"
    Public Sub ChangeRender(ByVal Theme As Util.Form.ColorThemeType) Implements Util.Form.IRenderControl.ChangeRender
        Me.BackColor = Util.Form.ColorTheme.Heading2_BackColor2(Theme)
        Me.InnerBorderColor = Util.Form.ColorTheme.Heading2_BorderColor(Theme)
        Me.OuterBorderColor = Drawing.Color.Transparent
        Me.ForeColor = Util.Form.ColorTheme.Button_ForeColor(Theme)
        ' The theme colours were just recorded as the remembered ones; this call greys them again
        ' if the button is disabled.
        Me.UpdateEnabledColor()
    End Sub

    Private Sub UpdateEnabledColor()
        If MyBase.Enabled Then
            Me.InnerBorderColor = Me.mobjInnerBorderColor
            Me.ForeColor = Me.mobjForeColor
        Else
            ' Raised only for these two lines so ControlDark is displayed without replacing the
            ' remembered colours.
            Me.mboolUpdatingEnableStatus = True
            Me.InnerBorderColor = System.Drawing.SystemColors.ControlDark
            Me.ForeColor = System.Drawing.SystemColors.ControlDark
            Me.mboolUpdatingEnableStatus = False
        End If
    End Sub
#End Region

End Class
End Namespace
