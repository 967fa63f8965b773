' This part of the general information form defines a row of WinForms controls for one fuel: a
' checkbox, edit and delete buttons, a cost label, a unit combo box, and labels for HHV, LHV,
' energy and CO2. The constructor builds each control, names it after the row and scales its fixed
' pixel sizes by a DPI factor. ChangeIndex then writes the row's position into every control's
' Tag, so the position can be read back from whichever control is involved. Dispose releases all
' of the controls once.
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Combustion
Imports GalviNor.Util
Imports SandDock
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports System.Windows
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports System.Windows.Media
Imports GalviNor.Report.View
Imports GalviNor.Integration.Framework.Mediator
Imports GalviNor.Integration.Framework.FlowsheetManagement.Model
Imports GalviNor.Integration.Framework.ModellingRedesign.ViewModel

Namespace GeneralInfo


Partial Public Class frmGeneralInformation
    Inherits System.Windows.Forms.Form
    Implements BaseFramework.View.IHelpForm

    ''' <summary>
    ''' The tab the main program opens the dialog on (the TabIndex of the constructor).
    ''' </summary>
    Public Enum NewProjectTab
        OPTION_NONE = 0
    End Enum

#Region "Classes and Structures"
    ''' <summary>
    ''' Carries the fuel whose data changed, while the list-updated delegate below passes nothing.
    ''' </summary>
    Public Delegate Sub CustomFuelUpdatedEventHandler(ByVal Fuel As IFuel)
    Public Delegate Sub FuelListUpdatedEventHandler()

#Region " CustomControls "
    Partial Private Structure CustomControls
        Implements IDisposable
        Public Property Name As String
        Public Property chk As System.Windows.Forms.CheckBox
        Public Property cmdEdit As GradientButton
        Public Property cmdDelete As GradientButton
        Public Property lblCost As System.Windows.Forms.Label
        Public Property cboUnits As ucCoolCombobox
        Public Property lblHHV As System.Windows.Forms.Label
        Public Property lblLHV As System.Windows.Forms.Label
        Public Property lblEnergy As System.Windows.Forms.Label
        Public Property lblCO2 As System.Windows.Forms.Label
        ''' <summary>
        ''' Holds -1 from the constructor until ChangeIndex gives the row a position.
        ''' </summary>
        Public Property Index As Integer
        ''' <summary>
        ''' Neither the constructor nor ChangeIndex sets this, so it keeps the default Guid until it
        ''' is assigned.
        ''' </summary>
        Public Property FuelsIndex As Guid
        ''' <summary>
        ''' Set by Dispose so that a second call does nothing.
        ''' </summary>
        Dim mboolDisposed As Boolean

        ''' <summary>
        ''' Sizes are design values multiplied by dpiFactor, so a 15-pixel checkbox at a factor of
        ''' 1.5 is 22.5, and the conversion to Integer rounds that to 22.
        ''' </summary>
        Public Sub New(ByVal strName As String, ByVal HasDensity As Boolean, dpiFactor As Single)

            mboolDisposed = False
            Name = strName
            ' A negative index marks a row that has not been placed yet; ChangeIndex replaces it.
            Me.Index = -1
            chk = New System.Windows.Forms.CheckBox
            cmdEdit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
            cmdDelete = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
            lblCost = New System.Windows.Forms.Label
            cboUnits = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
            lblHHV = New System.Windows.Forms.Label
            lblLHV = New System.Windows.Forms.Label
            lblEnergy = New System.Windows.Forms.Label
            lblCO2 = New System.Windows.Forms.Label

            ' Every control name ends with the row name, so rows with different names get distinct
            ' control names.
            chk.Name = "chk" & Name
            chk.Text = ""
            chk.Width = 15 * dpiFactor
            cmdEdit.Name = "cmdEdit" & Name
            cmdEdit.Text = Name
            cmdEdit.AutoSize = True
            cmdEdit.AutoSize = False
            AdjustControlWidth(cmdEdit, 20 * dpiFactor, 175 * dpiFactor)
            cmdEdit.Height = 20 * dpiFactor
            cmdDelete.Name = "cmdDelete" & Name
            cmdDelete.Text = "X"
            cmdDelete.BackColor = System.Drawing.Color.Tomato
            cmdDelete.ForeColor = System.Drawing.Color.White
            cmdDelete.Width = 24 * dpiFactor
            cmdDelete.Height = 20 * dpiFactor
            lblCost.Name = "txtCost" & Name
            lblCost.Width = 59 * dpiFactor
            cboUnits.Name = "lblUnit" & Name
            cboUnits.MinimumSize = New System.Drawing.Size(CBO_UNIT_WIDTH * dpiFactor, CBO_UNIT_HEIGHT * dpiFactor)
            cboUnits.Size = New System.Drawing.Size(CBO_UNIT_WIDTH * dpiFactor, CBO_UNIT_HEIGHT * dpiFactor)
            ' The unit list fed to the combo box depends on whether the fuel has a density; what
            ' the two mode values mean is defined in EnergyCost.
            If HasDensity Then
                EnergyCost.FeedUnitsToComboBox(cboUnits.ComboBox1, 1, Nothing, True)
            Else
                EnergyCost.FeedUnitsToComboBox(cboUnits.ComboBox1, 2, Nothing, True)
            End If
            ucCoolCombobox.AdjustControlWidth(cboUnits, CBO_UNIT_WIDTH * dpiFactor, 81 * dpiFactor)
            lblHHV.Name = "lblHHV" & Name
            lblHHV.AutoSize = True
            lblLHV.Name = "lblLHV" & Name
            lblLHV.AutoSize = True
            Me.lblEnergy.Name = "lblEnergy" & Me.Name
            Me.lblEnergy.AutoSize = True
            Me.lblCO2.Name = "lblCO2" & Me.Name
            Me.lblCO2.AutoSize = True
        End Sub

        ''' <summary>
        ''' Updates Index and the Tag of all nine controls together, so a control's Tag and the
        ''' row's Index stay equal after each call.
        ''' </summary>
        Public Sub ChangeIndex(ByVal intIndex As Integer)
            Me.Index = intIndex
            chk.Tag = Index
            cmdEdit.Tag = Index
            cmdDelete.Tag = Index
            lblCost.Tag = Index
            ' The Tag goes on the inner ComboBox1 rather than the wrapper control, so code that
            ' reads the row from the combo must look at the inner box.
            cboUnits.ComboBox1.Tag = Index
            lblHHV.Tag = Index
            lblLHV.Tag = Index
            lblEnergy.Tag = Index
            lblCO2.Tag = Index
        End Sub

        ''' <summary>
        ''' Disposes every control the constructor created; Name, Index and FuelsIndex keep their
        ''' values.
        ''' </summary>
        Public Sub Dispose() Implements System.IDisposable.Dispose
            If Not mboolDisposed Then
                chk.Dispose()
                cmdDelete.Dispose()
                cmdEdit.Dispose()
                lblEnergy.Dispose()
                lblHHV.Dispose()
                lblLHV.Dispose()
                cboUnits.Dispose()
                lblCost.Dispose()
                lblCO2.Dispose()
                mboolDisposed = True
                GC.SuppressFinalize(Me)
            End If
        End Sub
    End Structure
#End Region

#End Region
End Class
End Namespace
