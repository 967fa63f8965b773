' Holds the state and public surface of a blowdown equipment form that edits two Blowdown objects
' side by side: a base one and a proposed one, each tied to an index in the controller's boiler
' room lists. Setting Base or Proposed stores a new Blowdown built from the value and enables that
' side. Given Nothing, the setter resets and disables that side instead, and both paths keep the
' loading flag as it was. ReloadObject fetches a side's object from the controller's project by
' its stored index. When the form's tab is visible, RefreshForm refreshes labels, help, both sides
' and their validation, then runs the results calculation.
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System

Namespace Boiler_Room.Blowdown_System
Partial Public Class frmBlowdown
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm, IBoilerForm(Of Blowdown), IBoilerLinkForm, BaseFramework.View.IMultiLangualForm, BaseFramework.View.IHelpForm, BaseFramework.View.IForm

#Region "Member variables"
    ''' <summary>
    ''' Both room indexes start at -1 until BaseRoomIndex or ProposedRoomIndex is set, and
    ''' ReloadObject indexes the project's Blowdowns lists with them, so they must be assigned
    ''' before a reload.
    ''' </summary>
    Private mintBaseBoilerRoomIndex As Integer = -1
    Private mintProposedBoilerRoomIndex As Integer = -1
    Public Event ValidationError As EventHandler(Of ValidationArgs) Implements IBoilerForm.ValidationError
    ''' <summary>
    ''' Starts True and stays True through the constructor until its last step; the Base and
    ''' Proposed setters put back whatever value it had before they ran.
    ''' </summary>
    Private mboolIsLoading As Boolean = True
    Private mboolIsUpdating As Boolean = False
    Private menumTheme As Util.Form.ColorThemeType = Util.Form.ColorThemeType.eLight
    Private mstrHelpFilePath As String = ""
    Private mintBoilersChecked As Integer = 0
    Private mintProposedBoilersChecked As Integer = 0
    Private marrBaseDeaeratorNames As New List(Of String)
    Private marrProposedDeaeratorNames As New List(Of String)
    Private marrBaseStreamNames As New List(Of String)
    Private marrProposedStreamNames As New List(Of String)
    ''' <summary>
    ''' RefreshForm clears this while it refreshes and validates both sides, then sets it again just
    ''' before calling CalculateActualResults.
    ''' </summary>
    Private mboolRefreshCalculations As Boolean = True
    Private USEDBY As String = LanguageResources.ResourcesUtil.GetString(STR_DEAERATOR_NAME, LanguageResources.LanguageSelection.Current)

    'Migradoc
    Private mboolIsPrintable As Boolean = True
#End Region

#Region "Properties"

    Public Property BaseRoomIndex As Integer Implements IBoilerForm.BaseRoomIndex
        Get
            Return mintBaseBoilerRoomIndex
        End Get
        Set(ByVal value As Integer)
            mintBaseBoilerRoomIndex = value
        End Set
    End Property

    Public Property ProposedRoomIndex As Integer Implements IBoilerForm.ProposedRoomIndex
        Get
            Return mintProposedBoilerRoomIndex
        End Get
        Set(ByVal value As Integer)
            mintProposedBoilerRoomIndex = value
        End Set
    End Property

    ''' <summary>
    ''' ValidateBase runs first so the answer reflects the current inputs; a missing base object
    ''' counts as invalid rather than raising an error.
    ''' </summary>
    ReadOnly Property IsBaseValid As Boolean Implements IBoilerForm.IsBaseValid
        Get
            ValidateBase(Nothing)
            If mobjBaseBlowdown Is Nothing Then Return False
            Return mobjBaseBlowdown.IsValid
        End Get
    End Property

    ReadOnly Property IsProposedValid As Boolean Implements IBoilerForm.IsProposedValid
        Get
            ValidateProposed(Nothing)
            If mobjProposedBlowdown Is Nothing Then Return False
            Return mobjProposedBlowdown.IsValid
        End Get
    End Property


    Public Property Base As Blowdown Implements IBoilerForm(Of Blowdown).Base
        Get
            Return mobjBaseBlowdown
        End Get
        Set(ByVal value As Blowdown)
            ' Nothing clears the base side: the controls are reset and disabled, where the False
            ' argument selects the base rather than the proposed side.
            If value Is Nothing Then
                Dim LastLoadStatus = mboolIsLoading
                mobjBaseBlowdown = value
                ResetControls(False)
                SetEnabledStatus(False, False)
                mboolIsLoading = LastLoadStatus
                Exit Property
            End If
            ' The saved load flag is restored after SetEnabledStatus, so enabling controls leaves
            ' the caller's loading state unchanged.
            Dim lastObjectLoadStatus = mboolIsLoading
            mobjBaseBlowdown = New Blowdown(value, True)
            SetEnabledStatus(True, False)
            mboolIsLoading = lastObjectLoadStatus
        End Set
    End Property

    Public Property Proposed As Blowdown Implements IBoilerForm(Of Blowdown).Proposed
        Get
            Return mobjProposedBlowdown
        End Get
        Set(ByVal value As Blowdown)
            ' Mirrors the Base setter, with True selecting the proposed side in ResetControls and
            ' SetEnabledStatus.
            If value Is Nothing Then
                Dim LastLoadStatus = mboolIsLoading
                mobjProposedBlowdown = value
                ResetControls(True)
                SetEnabledStatus(False, True)
                mboolIsLoading = LastLoadStatus
                Exit Property
            End If
            Dim lastObjectLoadStatus = mboolIsLoading
            mobjProposedBlowdown = New Blowdown(value, True)
            SetEnabledStatus(True, True)
            mboolIsLoading = lastObjectLoadStatus
        End Set
    End Property

    Public Property IsLoading As Boolean Implements IBoilerForm.IsLoading
        Get
            Return mboolIsLoading
        End Get
        Set(value As Boolean)
            mboolIsLoading = value
        End Set
    End Property

    Public Property BaseDeaeratorNames As List(Of String)
        Get
            Return marrBaseDeaeratorNames
        End Get
        Set(value As List(Of String))
            marrBaseDeaeratorNames = value
            ' Replacing the list rebuilds the deaerator combo at once, so the combo always shows
            ' the latest assigned names.
            InitializeComboBaseDeaerators()
        End Set
    End Property

    Public Property ProposedDeaeratorNames As List(Of String)
        Get
            Return marrProposedDeaeratorNames
        End Get
        Set(value As List(Of String))
            marrProposedDeaeratorNames = value
            InitializeComboProposedDeaerators()
        End Set
    End Property

    Public Property BaseStreamNames As List(Of String)
        Get
            Return marrBaseStreamNames
        End Get
        Set(value As List(Of String))
            marrBaseStreamNames = value
            ' Base must be set before this setter runs, because its FlashUtilisation is read; the
            ' stream combo is rebuilt only when flash is used for other heat recovery.
            If mobjBaseBlowdown.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery Then InitializeComboBaseStreams()
        End Set
    End Property

    Public Property ProposedStreamNames As List(Of String)
        Get
            Return marrProposedStreamNames
        End Get
        Set(value As List(Of String))
            marrProposedStreamNames = value
            ' Same rule as for base streams, read from the proposed object.
            If mobjProposedBlowdown.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery Then InitializeComboProposedStreams()
        End Set
    End Property

    ReadOnly Property IsPrintable As Boolean Implements Boiler_Room.Boilerroom_System.IBoilerForm.IsPrintable
        Get
            Return mboolIsPrintable
        End Get
    End Property
#End Region
#Region "Construtors"
    Public Sub New(Controller As BoilerRoomController)
        ' The loading flag is raised for the whole setup and cleared as the constructor's final
        ' step.
        mboolIsLoading = True

        Util.Form.DefaultBehavior.DefaultBehavior.InitializeForm(Me)

        InitializeComponent()

        ' Unit manager, help path and colour theme are all taken from the controller, so it has to
        ' be passed in.
        mobjController = Controller 'get the basedata object
        mobjUnitManager = Controller.UnitManager
        mstrHelpFilePath = mobjController.HelpFilePath
        menumTheme = mobjController.ColorTheme

        If mobjController IsNot Nothing Then
            ChangeRender(menumTheme)
        Else
            ChangeRender(Util.Form.ColorThemeType.eLight)
        End If

        InitializeContextMenu()
        mobjHighlightManager = New Util.Form.HighlightManager

        ' Both sides begin empty until the owner assigns Base or Proposed.
        mobjBaseBlowdown = Nothing
        mobjProposedBlowdown = Nothing

        mintBoilersChecked = 0

        InitializeCboFlashUtilisation()

        ' Unit
        InitializeCboUnits()

        'Initialize the panel for help purposes
        UcCollapsiblePanel6.ShowHelp = True

        ' Finishing up 
        mboolRefreshCalculations = True

        mboolIsLoading = False
    End Sub

#End Region
#Region "Load Values and references"

    ''' <summary>
    ''' Replaces the chosen side's object with the project's current entry at that side's room
    ''' index, then redraws only that side.
    ''' </summary>
    Public Sub ReloadObject(ByVal IsProposed As Boolean) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ReloadObject
        If (Not IsProposed) Then
            'Load Base
            mobjBaseBlowdown = mobjController.Project.BaseBoilerroom.Blowdowns(mintBaseBoilerRoomIndex)
            RefreshBase()
        Else
            'Load Proposed
            mobjProposedBlowdown = mobjController.Project.ProposedBoilerroom.Blowdowns(mintProposedBoilerRoomIndex)
            RefreshProposed()
        End If
    End Sub
#End Region

    Public Sub PrintReport() Implements BaseFramework.View.IReportBuilderForm.PrintReport
        ' The form's Name identifies which equipment report the controller prints; ShowPdfReport
        ' passes it the same way.
        mobjController.PrintEquipmentReport(Me.Name)
    End Sub

    Public Sub ShowPdfReport() Implements BaseFramework.View.IReportBuilderForm.ShowPdfReport
        mobjController.ShowEquipmentPdfReport(Me.Name)
    End Sub

#Region "Update Information To Form"


    Public Sub RefreshForm() Implements IBoilerForm.RefreshForm
        ' Hidden tabs are skipped entirely, so a refresh only costs work for a visible form.
        If mobjController.IsTabbedDocumentVisible(Me.Name) Then
            ' Calculations stay suppressed while both sides reload, and are run once by the
            ' explicit CalculateActualResults call after the flag is restored.
            mboolRefreshCalculations = False
            UpdateFormLabels()
            UpdateHelpInfo()
            RefreshBase()
            ValidateBase(Nothing)
            RefreshProposed()
            ValidateProposed(Nothing)
            mboolRefreshCalculations = True
            CalculateActualResults()
            ' The copy combobox is told which sides currently hold an object, e.g. (True, False)
            ' when only the base is loaded.
            Me.UcEquipmentBar1.UpdateCopyCombobox(mobjBaseBlowdown IsNot Nothing, mobjProposedBlowdown IsNot Nothing)
        End If
    End Sub

#End Region



End Class
End Namespace
