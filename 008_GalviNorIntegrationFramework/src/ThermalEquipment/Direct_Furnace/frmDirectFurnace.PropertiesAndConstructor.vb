' Defines the Direct Furnace form's state, its boiler-form interface properties and its
' constructor. The form keeps a base and a proposed DirectFurnace, each with its own room index
' and validity flag, and exposes them through IBoilerForm(Of DirectFurnace). The constructor sets
' IsLoading for the whole setup, with layout suspended. It builds controls, theme, units, combo
' boxes and menus, and attaches handlers. Then it clears loading, refreshes the form and computes
' results.
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.BaseFramework
Namespace ThermalEquipment.Direct_Furnace

    Partial Public Class frmDirectFurnace
        Inherits System.Windows.Forms.Form
        Implements Boilerroom_System.IBoilerForm(Of DirectFurnace)

        ''' <summary>
        ''' -1 marks that no room index has been assigned yet; the BaseRoomIndex and
        ''' ProposedRoomIndex setters store any value without checking it.
        ''' </summary>
        Dim mintBaseRoomIndex As Integer = -1
        Dim mintProposedRoomIndex As Integer = -1
        ''' <summary>
        ''' Start as True and are exposed only through read-only properties, so nothing shown here
        ''' changes them.
        ''' </summary>
        Dim mboolIsBaseValid As Boolean = True
        Dim mboolIsProposedValid As Boolean = True
        Dim mboolIsLoading As Boolean = False
        Dim mobjOtherTabControl As TabControl = New TabControl
        ''' <summary>
        ''' Tab page collection bound to a separate TabControl created with the form, rather than to
        ''' a control built by InitializeComponent.
        ''' </summary>
        Dim mobjTabList As TabControl.TabPageCollection = New TabControl.TabPageCollection(mobjOtherTabControl)

#Region "Events Handler"

#End Region

#Region "Properties"

        ''' <summary>
        ''' Stores and returns the reference as given, with no null check or validation; the
        ''' constructor resets it to Nothing.
        ''' </summary>
        Public Property Base As DirectFurnace Implements Boilerroom_System.IBoilerForm(Of DirectFurnace).Base
            Get
                Return mobjBaseDirectFurnace
            End Get
            Set(ByVal Value As DirectFurnace)
                mobjBaseDirectFurnace = Value
            End Set
        End Property

        Public Property Proposed As DirectFurnace Implements Boilerroom_System.IBoilerForm(Of DirectFurnace).Proposed
            Get
                Return mobjProposedDirectFurnace
            End Get
            Set(ByVal Value As DirectFurnace)
                mobjProposedDirectFurnace = Value
            End Set
        End Property

        Public Property BaseRoomIndex As Integer Implements Boilerroom_System.IBoilerForm(Of DirectFurnace).BaseRoomIndex
            Get
                Return mintBaseRoomIndex
            End Get
            Set(value As Integer)
                mintBaseRoomIndex = value
            End Set
        End Property

        Public ReadOnly Property IsBaseValid As Boolean Implements Boilerroom_System.IBoilerForm(Of DirectFurnace).IsBaseValid
            Get
                Return mboolIsBaseValid
            End Get
        End Property

        Public Overloads Property IsLoading As Boolean Implements Boilerroom_System.IBoilerForm(Of DirectFurnace).IsLoading
            Get
                Return mboolIsLoading
            End Get
            Set(value As Boolean)
                mboolIsLoading = value
            End Set
        End Property

        Public Overloads ReadOnly Property IsPrintable As Boolean Implements Boilerroom_System.IBoilerForm(Of DirectFurnace).IsPrintable
            Get
                Dim boolCanPrint As Boolean
                Return boolCanPrint
            End Get
        End Property

        Public ReadOnly Property IsProposedValid As Boolean Implements Boilerroom_System.IBoilerForm(Of DirectFurnace).IsProposedValid
            Get
                Return mboolIsProposedValid
            End Get
        End Property

        Public Property ProposedRoomIndex As Integer Implements Boilerroom_System.IBoilerForm(Of DirectFurnace).ProposedRoomIndex
            Get
                Return mintProposedRoomIndex
            End Get
            Set(value As Integer)
                mintProposedRoomIndex = value
            End Set
        End Property


#End Region

        <CLSCompliant(False)>
        Public Sub New(ByVal Controller As ThermalEquipmentController)
            mboolIsLoading = True
            Me.SuspendLayout()

            Util.Form.DefaultBehavior.DefaultBehavior.InitializeForm(Me)

            ' Runs after InitializeForm, so the designer's settings apply on top of the default
            ' behaviour.
            Me.InitializeComponent()
            mobjController = Controller
            ' Without a controller, the form falls back to the Default colour theme.
            If mobjController Is Nothing = False Then
                ChangeRender(mobjController.ColorTheme)
            Else
                ChangeRender(GalviNor.Util.Form.ColorThemeType.Default)
            End If
            Me.UpdateFormLabels()

            mobjBaseDirectFurnace = Nothing
            mobjProposedDirectFurnace = Nothing

            ' Default units are initialised before the unit combo boxes are filled from them.
            Units.UnitUtil.InitializeDefaultUnits()
            InitializeCboUnits()

            InitializeCboMaterialType()
            InitializeContextMenu()

            UcCollapsibleMaterial.Height = 500
            UcCollapsibleMaterial.IsExpanded = True

            ' Handlers are attached only after every control has been filled, so the setup steps
            ' above run before they are wired.
            AddEventHandlers()


            Me.ResumeLayout(True)
            ' Cleared before RefreshForm and CalculateActualResults, so both run with loading off,
            ' while Base and Proposed are still Nothing.
            mboolIsLoading = False
            RefreshForm()

            CalculateActualResults()

        End Sub


    End Class
End Namespace
