' Holds the state behind the boiler comparison form: a base and a proposed Boiler, their
' deaerators, the boiler room and deaerator indices the controller is asked with, and the
' calculation cache hash codes. The Boiler setters build a new Boiler from the given one and
' switch that side's controls on, or clear and disable the side when given Nothing, each time
' putting IsLoading back as it was before. The constructor sets up theme, context menu and
' highlighting under IsLoading, then runs a first CalculateActualResults once loading is off.
' ReloadObject fetches one side again from the controller by its room index and refreshes it,
' while ResetCache drops the calculation cache and every hash code at once.
Imports GalviNor.Util.Form
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.UC
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Controller
Imports GalviNor.Integration.Framework.Optimization
Imports GalviNor.Integration.Framework.Steam
Imports GalviNor.Util

Namespace Boiler_Room.Boiler_System
    Partial Public Class frmBoiler
        Inherits System.Windows.Forms.Form
        Implements Boilerroom_System.IBoilerForm, Boilerroom_System.IBoilerForm(Of Boiler), Boilerroom_System.IBoilerForm(Of BoilerCombustion_System.BoilerCombustion), IForm, IMultiLangualForm, IHelpForm

#Region "Controls"

#End Region

#Region "Fields"

        'Cache results to avoid calculation (big performance hit)
        ''' <summary>
        ''' -1 means no boiler room is selected for that side, and ReloadObject skips the reload.
        ''' </summary>
        Private mintBaseBoilerRoomIndex As Integer = -1
        ''' <summary>
        ''' Same -1 rule as the base index, for the proposed side; ReloadObject checks each index
        ''' with IsValidIndex before asking the controller for a boiler.
        ''' </summary>
        Private mintProposedBoilerRoomIndex As Integer = -1
        ''' <summary>
        ''' Deaerator indices start at -1 and are only stored and returned by the properties below;
        ''' no reload in this class reads them.
        ''' </summary>
        Private mintBaseDeaeratorIndex As Integer = -1
        Private mintProposedDeaeratorIndex As Integer = -1
        Private menumAllowedFuelTypes As New List(Of String)
        Private menumProposedAllowedFuelTypes As New List(Of String)
        ''' <summary>
        ''' Flags for whether the base or proposed panel is shown as inactive; both start False.
        ''' </summary>
        Private mboolInactivePanelBase As Boolean = False
        Private mboolInactivePanelProposed As Boolean = False


#End Region

#Region "Events"
        ''' <summary>
        ''' Public, so any holder of the form can subscribe and be told when a side fails
        ''' validation.
        ''' </summary>
        Public Event ValidationError As EventHandler(Of ValidationArgs) Implements IBoilerForm.ValidationError

        ''' <summary>
        ''' Declared Private but still the ValueUpdated event of IBoilerForm(Of Boiler), so
        ''' listeners reach it only through that interface; the two generic instantiations each need
        ''' their own event.
        ''' </summary>
        Private Event BoilerUpdated As EventHandler(Of UpdateEquipmentArg(Of Boiler)) Implements Boilerroom_System.IBoilerForm(Of Boiler).ValueUpdated
        Private Event CombustionUpdated As EventHandler(Of UpdateEquipmentArg(Of BoilerCombustion_System.BoilerCombustion)) Implements Boilerroom_System.IBoilerForm(Of BoilerCombustion_System.BoilerCombustion).ValueUpdated
#End Region

#Region "Properties"

        ''' <summary>
        ''' Base and Proposed share one pattern: the value given is never stored as is when it is
        ''' not Nothing, and the side index passed on is False for base and True for proposed.
        ''' </summary>
        Public Property Base As Boiler Implements Boilerroom_System.IBoilerForm(Of Boiler).Base
            Get
                Return mobjBaseBoiler
            End Get
            Set(ByVal value As Boiler)
                ' Nothing empties the side: the controls are reset and disabled, and the saved
                ' loading flag is written back so whatever these calls did to mboolIsLoading does
                ' not last.
                If value Is Nothing Then

                    'Set back the GUI according to boiler's validity
                    Dim b = mboolIsLoading
                    mobjBaseBoiler = value
                    ResetControls(False)
                    SetEnabledStatus(False, False)
                    mboolIsLoading = b
                Else

                    'Create a copy of the boiler
                    Dim b = mboolIsLoading
                    ' A new Boiler is built from value, so the form's field is a distinct instance
                    ' from the argument.
                    mobjBaseBoiler = New Boiler(value)
                    SetEnabledStatus(True, False)
                    mboolIsLoading = b
                End If

            End Set
        End Property

        ''' <summary>
        ''' Mirror of Base with True as the side argument to ResetControls and SetEnabledStatus.
        ''' </summary>
        Public Property Proposed As Boiler Implements Boilerroom_System.IBoilerForm(Of Boiler).Proposed
            Get
                Return mobjProposedBoiler
            End Get
            Set(ByVal value As Boiler)
                If value Is Nothing Then

                    'Set back the GUI according to boiler's validity
                    Dim b = mboolIsLoading
                    mobjProposedBoiler = value
                    ResetControls(True)
                    SetEnabledStatus(False, True)
                    mboolIsLoading = b
                Else

                    'Create a copy of the boiler
                    Dim b = mboolIsLoading
                    mobjProposedBoiler = New Boiler(value)
                    SetEnabledStatus(True, True)
                    mboolIsLoading = b
                End If
            End Set
        End Property

        ''' <summary>
        ''' Private, so it is reached only through IBoilerForm(Of BoilerCombustion); the getter
        ''' reads through mobjBaseBoiler and so needs a base boiler to be set.
        ''' </summary>
        Private Property BaseCombustion As BoilerCombustion_System.BoilerCombustion Implements Boilerroom_System.IBoilerForm(Of BoilerCombustion_System.BoilerCombustion).Base
            Get
                Return mobjBaseBoiler.Combustion
            End Get
            Set(ByVal value As BoilerCombustion_System.BoilerCombustion)
                ' Only a Nothing value is acted on: with a boiler it clears that boiler's
                ' Combustion, without one it disables the base side and restores the loading flag.
                If value Is Nothing Then

                    If mobjBaseBoiler IsNot Nothing Then
                        mobjBaseBoiler.Combustion = value
                    Else

                        Dim c = mboolIsLoading
                        SetEnabledStatus(False, False)
                        mboolIsLoading = c
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Proposed counterpart of BaseCombustion, reached only through the combustion interface
        ''' and reading through mobjProposedBoiler.
        ''' </summary>
        Private Property ProposedCombustion As BoilerCombustion_System.BoilerCombustion Implements Boilerroom_System.IBoilerForm(Of BoilerCombustion_System.BoilerCombustion).Proposed
            Get
                Return mobjProposedBoiler.Combustion
            End Get
            Set(ByVal value As BoilerCombustion_System.BoilerCombustion)
                If value Is Nothing Then

                    If mobjProposedBoiler IsNot Nothing Then
                        mobjProposedBoiler.Combustion = value
                    Else

                        'Set back the GUI according to boiler's validity
                        Dim c = mboolIsLoading
                        SetEnabledStatus(False, True)
                        mboolIsLoading = c

                    End If
                End If

            End Set
        End Property

        ''' <summary>
        ''' Unlike Base and Proposed, the deaerator setters store the given object itself and touch
        ''' no controls.
        ''' </summary>
        Public Property BaseDeaerator As Deaerator_System.Deaerator
            Get
                Return mobjBaseDeaerator
            End Get
            Set(ByVal value As Deaerator_System.Deaerator)
                mobjBaseDeaerator = value
            End Set
        End Property


        Public Property ProposedDeaerator As Deaerator_System.Deaerator
            Get
                Return mobjProposedDeaerator
            End Get
            Set(ByVal value As Deaerator_System.Deaerator)
                mobjProposedDeaerator = value
            End Set
        End Property

        Public Property BaseDeaeratorIndex As Integer
            Get
                Return mintBaseDeaeratorIndex
            End Get
            Set(ByVal value As Integer)
                mintBaseDeaeratorIndex = value
            End Set
        End Property

        Public Property ProposedDeaeratorIndex As Integer
            Get
                Return mintProposedDeaeratorIndex
            End Get
            Set(ByVal value As Integer)
                mintProposedDeaeratorIndex = value
            End Set
        End Property

        Public Property BaseRoomIndex As Integer Implements Boiler_Room.Boilerroom_System.IBoilerForm.BaseRoomIndex
            Get
                Return mintBaseBoilerRoomIndex
            End Get
            Set(ByVal value As Integer)
                mintBaseBoilerRoomIndex = value
            End Set
        End Property

        Public Property ProposedRoomIndex As Integer Implements Boiler_Room.Boilerroom_System.IBoilerForm.ProposedRoomIndex
            Get
                Return mintProposedBoilerRoomIndex
            End Get
            Set(ByVal value As Integer)
                mintProposedBoilerRoomIndex = value
            End Set
        End Property

        ''' <summary>
        ''' The getter hands out the stored list itself, so changes made by a caller show up in the
        ''' form's list.
        ''' </summary>
        Public Property AllowedFuelTypes As List(Of String)
            Get
                Return menumAllowedFuelTypes
            End Get
            Set(ByVal value As List(Of String))
                menumAllowedFuelTypes = value
            End Set
        End Property

        ''' <summary>
        ''' The Boiler and combustion setters save and restore mboolIsLoading around their GUI
        ''' updates, so setting a boiler leaves this value as it found it.
        ''' </summary>
        Public Property IsLoading As Boolean Implements IBoilerForm.IsLoading
            Get
                Return mboolIsLoading
            End Get
            Set(value As Boolean)
                mboolIsLoading = value
            End Set
        End Property

        ''' <summary>
        ''' True unless other code in the class changes it; IsPrintable only reads it.
        ''' </summary>
        Protected mboolIsPrintable As Boolean = True
        Public ReadOnly Property IsPrintable As Boolean Implements Boiler_Room.Boilerroom_System.IBoilerForm.IsPrintable
            Get
                Return mboolIsPrintable
            End Get
        End Property

        ''' <summary>
        ''' Reading this property has a side effect: ValidateBase runs first, even when no base
        ''' boiler is set and the result is False.
        ''' </summary>
        Public ReadOnly Property IsBaseValid As Boolean Implements Boilerroom_System.IBoilerForm.IsBaseValid
            Get
                ValidateBase()

                If mobjBaseBoiler Is Nothing Then Return False
                If mobjBaseBoiler.IsUsingCombustion = False Then
                    Return mobjBaseBoiler.IsValid
                Else
                    ' Combustion counts only when the boiler uses it; And evaluates both sides,
                    ' e.g. boiler IsValid True with Combustion.IsValid False gives False.
                    Return mobjBaseBoiler.IsValid And mobjBaseBoiler.Combustion.IsValid
                End If
            End Get
        End Property

        Public ReadOnly Property IsProposedValid As Boolean Implements Boilerroom_System.IBoilerForm.IsProposedValid
            Get
                ' Same as IsBaseValid for the proposed side, with ValidateProposed run on every
                ' read.
                ValidateProposed()

                If mobjProposedBoiler Is Nothing Then Return False
                If mobjProposedBoiler.IsUsingCombustion = False Then
                    Return mobjProposedBoiler.IsValid
                Else
                    Return mobjProposedBoiler.IsValid And mobjProposedBoiler.Combustion.IsValid
                End If
            End Get
        End Property

#End Region

#Region "Hash Codes"
        ''' <summary>
        ''' All six hash codes start at -1, and ResetCache and ReloadObject set them back to -1.
        ''' </summary>
        Private mintBaseBoilerHashCode As Integer = -1
        Private mintBaseDeaeratorHashCode As Integer = -1
        Private mintBaseFeedwaterHashCode As Integer = -1
        Private mintProposedBoilerHashCode As Integer = -1
        Private mintProposedDeaeratorHashCode As Integer = -1
        Private mintProposedFeedwaterHashCode As Integer = -1
#End Region

#Region "Constructor"

        ''' <summary>
        ''' Controller may be Nothing; the form then uses the default colour theme instead of the
        ''' controller's.
        ''' </summary>
        Public Sub New(ByVal Controller As IBoilerFormController)
            'Initialize the form
            DefaultBehavior.DefaultBehavior.InitializeForm(Me)

            'Required forms need to be initialise here
            InitializeComponent()

            mobjController = Controller
            If mobjController IsNot Nothing Then
                ' Theme comes from the controller so every form it opens renders alike.
                ChangeRender(mobjController.ColorTheme)
            Else
                ChangeRender(GalviNor.Util.Form.ColorThemeType.Default_Theme)
            End If


            'Create a context menu for equipment option
            InitializeContextMenu()

            'Initialize appropriate highlight manager for the form
            mobjHighlightManager = New HighlightManager()

            'Start Loading values
            IsLoading = True

            'Set the boilers to null
            mobjBaseBoiler = Nothing
            ' Fields are set directly rather than through Proposed and Base, so ResetControls and
            ' SetEnabledStatus are not run here.
            mobjProposedBoiler = Nothing

            'Resets the cache objects
            ResetCache()

            'menumAllowedFuelTypes
            menumAllowedFuelTypes = AllowedFuelTypes

            'Set the boiler room index to default
            mintBaseBoilerRoomIndex = -1
            ' Both sides start with no room selected, so ReloadObject skips the reload until a
            ' valid index is set.
            mintProposedBoilerRoomIndex = -1

            'Finish Loading Values here
            UcCollapsiblePanel6.ShowHelp = True


            ' Loading ends before CalculateActualResults so the first calculation runs as a normal
            ' update.
            IsLoading = False

            'Needed to calculate the relation between combustion efficiency and fuel consumption to allow users to disable left inputbox.
            CalculateActualResults()
            ' Turns on the diagram icon in the equipment bar once the first results have been
            ' calculated.
            UcEquipmentBar1.ShowDiagramIcon = True
        End Sub


        ''' <summary>
        ''' Call after the underlying data changes: a new empty CachedValue replaces the old cache
        ''' and all six hash codes return to -1 together.
        ''' </summary>
        Public Sub ResetCache()
            'reset the calculation cache and hash code
            mobjCalculCache = New CachedValue(Of structBoilerActualResults)()
            mintBaseBoilerHashCode = -1
            mintBaseDeaeratorHashCode = -1
            mintBaseFeedwaterHashCode = -1
            mintProposedBoilerHashCode = -1
            mintProposedDeaeratorHashCode = -1
            mintProposedFeedwaterHashCode = -1
        End Sub

        ''' <summary>
        ''' Reloads one side only; the other side's boiler, cache and hash codes are left untouched.
        ''' </summary>
        Public Sub ReloadObject(ByVal IsProposed As Boolean) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ReloadObject
            'Update the copy 
            If Not IsProposed Then
                ' Hash codes are cleared even when the index is invalid and the current boiler is
                ' kept.
                mintBaseBoilerHashCode = -1
                mintBaseDeaeratorHashCode = -1
                mintBaseFeedwaterHashCode = -1

                If IsValidIndex(mintBaseBoilerRoomIndex) Then
                    ' A new Boiler is built from the controller's base boiler for this room, with
                    ' False asking for the base side, and RefreshBase then pushes it to the
                    ' controls.
                    mobjBaseBoiler = New Boiler(mobjController.GetBoiler(mintBaseBoilerRoomIndex, False), True)
                    RefreshBase()
                End If

            Else
                mintProposedBoilerHashCode = -1
                mintProposedDeaeratorHashCode = -1
                mintProposedFeedwaterHashCode = -1
                If IsValidIndex(mintProposedBoilerRoomIndex) Then
                    ' Same as the base path with True as the side flag and RefreshProposed
                    ' afterwards; an index of -1 skips both steps.
                    mobjProposedBoiler = New Boiler(mobjController.GetBoiler(mintProposedBoilerRoomIndex, True), True)
                    RefreshProposed()
                End If

            End If
        End Sub

#End Region

#Region "Friend Variables"
#End Region

    End Class
End Namespace
