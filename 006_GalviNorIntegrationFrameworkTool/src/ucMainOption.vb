' Implements the main tab of the options dialog, with language radio buttons and a button that
' registers the .hra file type through the main controller. The settings object arrives through
' SetOptionSettings and is shared by reference, so the click handlers write straight into it.
' Until it arrives, every handler does nothing. RefreshForm re-reads the language from that object
' and reloads the localized captions. On Vista or later, for a user who is not an administrator,
' the association button gets the elevation shield by sending a native button message.
Imports System.Runtime.InteropServices
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Util

Public Class ucMainOption
    Inherits ATabOption
    Implements IMultiLangualForm

    Private Const STR_MAIN As Int32 = 6514
    Private Const STR_LANGUAGE As Int32 = 6517
    Private Const STR_FILE_EXTENSION As Int32 = 6518
    Private Const STR_ATTRIBUTE_HRA_EXTENSION_TO_IHRTOOL As Int32 = 6519
    ''' <summary>
    ''' Unlike the numeric resource IDs above, these two are literal texts handed to the same
    ''' ResourcesUtil.GetString call that the click handler uses.
    ''' </summary>
    Private Const STR_UNABLE_TO_ASSOCIATE_HRA_FILE_TYPE As String = "*Impossible d'écrire dans les registres l'extension .hra"
    Private Const STR_FILE_TYPE_ASSOCIATION_OK As String = "*Extension .HRA enregistrée correctement"
    Private Const STR_MUST_RESTART_TO_TAKE_EFFECT As Int32 = 6520
    Private Const STR_NOTE As Int32 = 6521

    Private mobjOptions As OptionSettings
    Private mobjController As BaseFramework.BaseMainController

    <DllImport("shell32.dll", EntryPoint:="IsUserAnAdmin")>
    Public Shared Function IsUserAnAdmin() As Boolean
    End Function

    ' Send a message.
    '
    ' Returns:
    '   System.IntPtr
    '
    ' Parameters:
    '   hWnd:
    '     <para>hWnd handle</para>
    '
    '   Msg:
    '     <para>Msg</para>
    '
    '   wParam:
    '     <para>wParam</para>
    '
    '   lParam:
    '     <para>lParam</para>
    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Unicode)>
    Public Shared Function SendMessage(hWnd As HandleRef, Msg As UInteger, wParam As IntPtr, lParam As IntPtr) As IntPtr
    End Function

    Public ReadOnly Overrides Property TabName As String
        Get
            Return ResourcesUtil.GetString(STR_MAIN)
        End Get
    End Property


    Public Sub New(ByVal MainController As BaseFramework.BaseMainController)
        InitializeComponent()

        AddEventHandlers()

        Me.mobjController = MainController

        Me.ImageLogo = My.Resources.Icon.Application_32x32px

        ' FlatStyle.System is set before the shield message because a button drawn by the system
        ' control is the one that renders the shield icon.
        If Me.IsAtLeastVista() AndAlso Not IsUserAnAdmin() AndAlso TypeOf Me.cmdAttributeHraExtension Is ButtonBase Then
            With Me.cmdAttributeHraExtension
                .FlatStyle = FlatStyle.System
                .Width = 230
                Me.SetButtonShield(Me.cmdAttributeHraExtension, True)
            End With
        End If

        ' ChangeRender still themes GroupFileExtension even though it is hidden here, so its
        ' colors stay consistent if it is made visible again.
        Me.GroupColorTheme.Visible = False
        Me.GroupFileExtension.Visible = False

        Me.UpdateFormLabels()
    End Sub

    Private Sub AddEventHandlers() Implements IForm.AddEventHandlers
        AddHandler Me.rbEnglish.Click, AddressOf Me.English_Click
        AddHandler Me.rbFrench.Click, AddressOf Me.French_Click
        AddHandler Me.cmdAttributeHraExtension.Click, AddressOf AttributeHRAExtension_Click
    End Sub

    Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers

    End Sub

    Public Sub RefreshForm() Implements IMultiLangualForm.RefreshForm
        Me.RefreshSettings()
        Me.UpdateFormLabels()
    End Sub

    Public Overrides Sub ChangeRender(theme As Util.Form.ColorThemeType)
        Me.BackColor = Util.Form.ColorTheme.WindowColor(theme)

        Util.Form.ColorTheme.ApplyThemeTo(Me.GroupLanguage, theme)
        Util.Form.ColorTheme.ApplyThemeTo(Me.GroupFileExtension, theme)
    End Sub

    ''' <summary>
    ''' Only the English and French values select a radio button; any other language value, or no
    ''' settings object, leaves both buttons as they are.
    ''' </summary>
    Private Sub RefreshSettings()
        If mobjOptions IsNot Nothing Then
            Select Case mobjOptions.Language
                Case Units.LanguageSelection.English
                    rbEnglish.Checked = True
                Case Units.LanguageSelection.French
                    rbFrench.Checked = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Only the reference is stored, so the same OptionSettings instance the caller holds is the
    ''' one the radio and association clicks modify.
    ''' </summary>
    Public Overrides Sub SetOptionSettings(ByRef optionSettings As OptionSettings)
        mobjOptions = optionSettings
        RefreshSettings()
    End Sub

    Private Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
        Me.GroupLanguage.Text = ResourcesUtil.GetString(STR_LANGUAGE)
        Me.GroupFileExtension.Text = ResourcesUtil.GetString(STR_FILE_EXTENSION)
        Me.cmdAttributeHraExtension.Text = ResourcesUtil.GetString(STR_ATTRIBUTE_HRA_EXTENSION_TO_IHRTOOL)
        Me.MustRestartLabelNote.Text = ResourcesUtil.GetString(STR_NOTE)
        Me.MustRestartLabel.Text = ResourcesUtil.GetString(STR_MUST_RESTART_TO_TAKE_EFFECT)
    End Sub

    Private Function IsAtLeastVista() As Boolean
        ' Both operands are evaluated because And does not short-circuit. For example, Windows 7
        ' reports version 6.1 and yields True, while Windows XP reports 5.1 and yields False.
        Return (System.Environment.OSVersion.Platform = PlatformID.Win32NT) And (System.Environment.OSVersion.Version.Major >= 6)
    End Function

    ' Set the shield icon on a button.
    Private Sub SetButtonShield(btn As Button, showShield As Boolean)
        ' Use BCM_SETSHIELD to set the shield icon on a button.
        Const BCM_SETSHIELD As UInt32 = &H1600& + &HC

        Dim wpar As IntPtr = IntPtr.Zero
        If (showShield) Then
            wpar = New IntPtr(1)
        End If

        ' Reading btn.Handle creates the native window if it does not exist yet, and HandleRef
        ' keeps the button alive for the duration of the native call.
        Dim buttonRef As HandleRef = New HandleRef(btn, btn.Handle)
        SendMessage(buttonRef, BCM_SETSHIELD, IntPtr.Zero, wpar)
    End Sub

    ''' <summary>
    ''' The choice is written to the shared settings immediately; nothing on this tab reapplies the
    ''' labels, which matches the restart note shown by UpdateFormLabels.
    ''' </summary>
    Private Sub English_Click(sender As Object, e As EventArgs)
        If mobjOptions IsNot Nothing Then
            mobjOptions.Language = Units.LanguageSelection.English
        End If
    End Sub

    Private Sub French_Click(sender As Object, e As EventArgs)
        If mobjOptions IsNot Nothing Then
            mobjOptions.Language = Units.LanguageSelection.French
        End If
    End Sub

    ''' <summary>
    ''' A message reports whether the controller's SetFileAssociation succeeded, and
    ''' AttributeHraExentension is then set to True on either outcome, but only when settings have
    ''' been supplied.
    ''' </summary>
    Private Sub AttributeHRAExtension_Click(sender As Object, e As EventArgs)
        If mobjOptions IsNot Nothing Then
            If Not mobjController.SetFileAssociation() Then
                MessageBox.Show(ResourcesUtil.GetString(STR_UNABLE_TO_ASSOCIATE_HRA_FILE_TYPE))
            Else
                MessageBox.Show(ResourcesUtil.GetString(STR_FILE_TYPE_ASSOCIATION_OK))
            End If

            mobjOptions.AttributeHraExentension = True
        End If
    End Sub

End Class
