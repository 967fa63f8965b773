' Builds one entry row of WinForms controls (a name label, a read-only "%" unit combo, a
' percentage text box starting at "0" and a "-" button) at fixed widths, plus a caller-set index.
' Dispose releases each control that is not Nothing, then sets a flag so later calls do nothing.
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl

Namespace GeneralInfo
    Public Structure structMixControls
        Implements IDisposable

        ''' <summary>
        ''' The label text comes from Name. No control is positioned or added to a parent here.
        ''' </summary>
        Public Sub New(ByVal Name As String)
            Me.lblName = New Label()
            Me.lblName.Text = Name
            Me.lblName.Width = 255

            Me.ucCoolUnit = New ucCoolCombobox()
            Me.ucCoolUnit.Text = "%"
            Me.ucCoolUnit.ReadOnly = True
            Me.ucCoolUnit.MinimumSize = New Drawing.Size(15, Me.ucCoolUnit.Height)
            Me.ucCoolUnit.Width = 15

            Me.txtPercentage = New TextBox()
            Me.txtPercentage.Text = "0"
            Me.txtPercentage.Width = 59

            Me.cmdRemove = New GradientButton()
            Me.cmdRemove.Text = "-"
            Me.cmdRemove.Width = 21

            Me.Disposed = False
        End Sub

        Public Property lblName As Label
        Public Property ucCoolUnit As ucCoolCombobox
        Public Property txtPercentage As TextBox
        Public Property cmdRemove As GradientButton
        ''' <summary>
        ''' The constructor does not set this, so it stays 0 until assigned.
        ''' </summary>
        Public Property AllFuelIndex As Integer

        ''' <summary>
        ''' Disposed Flag
        ''' </summary>
        ''' <remarks></remarks>
        Private Disposed As Boolean

        ''' <summary>
        ''' Disposes the object
        ''' </summary>
        ''' <remarks></remarks>
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' The flag lives in this value, so a copy of the structure has its own flag but shares
            ' the same control references.
            If Me.Disposed = False Then
                ' A structure made with the default constructor has every control Nothing, hence
                ' each check.
                If Me.lblName IsNot Nothing Then
                    Me.lblName.Dispose()
                End If
                If Me.ucCoolUnit IsNot Nothing Then
                    Me.ucCoolUnit.Dispose()
                End If
                If Me.txtPercentage IsNot Nothing Then
                    Me.txtPercentage.Dispose()
                End If
                If Me.cmdRemove IsNot Nothing Then
                    Me.cmdRemove.Dispose()
                End If
                Me.Disposed = True
                GC.SuppressFinalize(Me)
            End If
        End Sub
    End Structure

End Namespace
