' Windows form for a direct dryer that implements the boiler-form, form, multilingual and help
' interfaces. It holds one base and one proposed DirectDryer, which callers supply through the
' Base and Proposed properties. RefreshForm redraws by calling RefreshBase and then
' RefreshProposed. The validation methods take a stack of ValidationItem and hand back that same
' stack, so callers can chain them. Methods that carry a conditional Try block log through
' Util.ExceptionAppend and rethrow only in release builds; in debug builds exceptions reach the
' caller with no handler in between.
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Dialogs

Namespace ThermalEquipment.Direct_Dryer
<CLSCompliant(True)> Partial Public Class frmDirectDryer
    Implements IBoilerForm(Of DirectDryer), IForm, IMultiLangualForm, IHelpForm

#Region " Attributes "
#Region " Members "
    ''' <summary>
    ''' Public so the container hosting the form can subscribe; it is the interface's
    ''' ValidationError event.
    ''' </summary>
    Public Event ValidationError As System.EventHandler(Of ValidationArgs) Implements IBoilerForm(Of DirectDryer).ValidationError
    ''' <summary>
    ''' Although declared Private, it is bound to the interface's ValueUpdated event, so outside
    ''' code can subscribe only through an IBoilerForm(Of DirectDryer) reference.
    ''' </summary>
    Private Event UpdateObject As System.EventHandler(Of UpdateEquipmentArg(Of DirectDryer)) Implements IBoilerForm(Of DirectDryer).ValueUpdated
    ''' <summary>
    ''' Both start as Nothing and the form never creates them; they hold whatever references the
    ''' Base and Proposed setters last received.
    ''' </summary>
    Private mobjBaseEquipment As DirectDryer = Nothing
    Private mobjProposedEquipment As DirectDryer = Nothing

    ''' <summary>
    ''' Backing field for IsLoading, which callers set; it starts False.
    ''' </summary>
    Private mboolIsLoading As Boolean = False

    ''' <summary>
    ''' Both flags start True and in this code are only read, by IsBaseValid and IsProposedValid.
    ''' </summary>
    Private mboolIsBaseValid As Boolean = True
    Private mboolIsProposedValid As Boolean = True
    ''' <summary>
    ''' Both indexes start at -1 and are only stored and returned by BaseRoomIndex and
    ''' ProposedRoomIndex.
    ''' </summary>
    Private mintBaseRoomIndex As Integer = -1
    Private mintProposedRoomIndex As Integer = -1
    ''' <summary>
    ''' IsPrintable exposes this flag read-only, so only the form itself can change it from its
    ''' starting value of False.
    ''' </summary>
    Private mboolIsPrintable As Boolean = False
    ''' <summary>
    ''' Assigned only by the controller constructor, so it stays Nothing when the form is built with
    ''' the parameterless constructor.
    ''' </summary>
    Private mobjController As ThermalEquipmentController = Nothing

#End Region
#Region " Properties "
    ''' <summary>
    ''' The setter stores the reference it receives, so the form and the caller share the same
    ''' DirectDryer instance.
    ''' </summary>
    Public Property Base() As DirectDryer Implements IBoilerForm(Of DirectDryer).Base
        Get
            Return mobjBaseEquipment
        End Get
        Set(ByVal value As DirectDryer)
            mobjBaseEquipment = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the proposed direct dryer information.
    ''' </summary>
    Public Property Proposed() As DirectDryer Implements IBoilerForm(Of DirectDryer).Proposed
        Get
            Return mobjProposedEquipment
        End Get
        Set(ByVal value As DirectDryer)
            mobjProposedEquipment = value
        End Set
    End Property

    ''' <summary>
    ''' Gets weather the form is loading data or not.
    ''' </summary>
    ''' <returns>
    ''' True if the form is loading data. Otherwise, False.
    ''' </returns>
    Public Property IsLoading() As Boolean Implements IBoilerForm(Of DirectDryer).IsLoading
        Get
            Return mboolIsLoading
        End Get
        Set(ByVal value As Boolean)
            mboolIsLoading = value
        End Set
    End Property
    Public Property BaseRoomIndex() As Integer Implements IBoilerForm(Of DirectDryer).BaseRoomIndex
        Get
            Return mintBaseRoomIndex
        End Get
        Set(ByVal value As Integer)
            mintBaseRoomIndex = value
        End Set
    End Property
    Public Property ProposedRoomIndex() As Integer Implements IBoilerForm(Of DirectDryer).ProposedRoomIndex
        Get
            Return mintProposedRoomIndex
        End Get
        Set(ByVal value As Integer)
            mintProposedRoomIndex = value
        End Set
    End Property
    Public ReadOnly Property IsPrintable() As Boolean Implements Boiler_Room.Boilerroom_System.IBoilerForm.IsPrintable
        Get
            Return Me.mboolIsPrintable
        End Get
    End Property
    ''' <summary>
    ''' Gets the validation status of the Base equipment.
    ''' </summary>
    ''' <returns>True if the base equipment data is valid. Otherwise false.</returns>
    Public ReadOnly Property IsBaseValid() As Boolean Implements IBoilerForm(Of DirectDryer).IsBaseValid
        Get
            Return mboolIsBaseValid
        End Get
    End Property
    Public ReadOnly Property IsProposedValid() As Boolean Implements IBoilerForm(Of DirectDryer).IsProposedValid
        Get
            Return Me.mboolIsProposedValid
        End Get
    End Property
#End Region

#End Region

#Region " Methods "
    ''' <summary>
    ''' First applies the theme's window and text colours to the form itself, then passes the form
    ''' and the same theme to RefreshControlBackColor.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As GalviNor.Util.Form.ColorThemeType)
#If DEBUG = False Then
        Try
#End If
            Me.BackColor = Util.Form.ColorTheme.WindowColor(Theme)
            Me.ForeColor = Util.Form.ColorTheme.ForeColor(Theme)
            Util.Form.ColorTheme.RefreshControlBackColor(Me, Theme)
#If DEBUG = False Then
        Catch ex As Exception
            Util.ExceptionAppend(ex)
            Throw ex
        End Try
#End If

    End Sub
    Public Sub AddEventHandlers() Implements GalviNor.Integration.Framework.BaseFramework.View.IForm.AddEventHandlers
#If DEBUG = False Then
        Try
#End If
#If DEBUG = False Then
        Catch ex As Exception
            Util.ExceptionAppend(ex)
            Throw ex
        End Try
#End If

    End Sub


    ''' <summary>
    ''' Base is refreshed before proposed, so an exception thrown in RefreshBase means
    ''' RefreshProposed does not run.
    ''' </summary>
    Public Sub RefreshForm() Implements GalviNor.Integration.Framework.BaseFramework.View.IForm.RefreshForm
#If DEBUG = False Then
        Try
#End If
            RefreshBase()
            RefreshProposed()
#If DEBUG = False Then
        Catch ex As Exception
            Util.ExceptionAppend(ex)
            Throw ex
        End Try
#End If
    End Sub

    Public Sub RefreshBase() Implements Boiler_Room.Boilerroom_System.IBoilerForm.RefreshBase
#If DEBUG = False Then
        Try
#End If
#If DEBUG = False Then
        Catch ex As Exception
            Util.ExceptionAppend(ex)
            Throw ex
        End Try
#End If
    End Sub

    ''' <summary>
    ''' Fills the data in the for from the proposed dataset of the equipment.
    ''' </summary>
    Public Sub RefreshProposed() Implements Boiler_Room.Boilerroom_System.IBoilerForm.RefreshProposed
#If DEBUG = False Then
        Try
#End If
#If DEBUG = False Then
        Catch ex As Exception
            Util.ExceptionAppend(ex)
            Throw ex
        End Try
#End If
    End Sub


    Public Sub ReloadObject(ByVal IsProposed As Boolean) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ReloadObject

    End Sub

    Public Sub RemoveEventHandlers() Implements GalviNor.Integration.Framework.BaseFramework.View.IForm.RemoveEventHandlers

    End Sub

    Public Sub ShowHelp(ByVal sender As Object, ByVal e As System.EventArgs) Implements GalviNor.Integration.Framework.BaseFramework.View.IHelpForm.ShowHelp

    End Sub

    Public Sub UpdateHelpInfo() Implements GalviNor.Integration.Framework.BaseFramework.View.IHelpForm.UpdateHelpInfo

    End Sub

    Public Sub UpdateFormLabels() Implements GalviNor.Integration.Framework.BaseFramework.View.IMultiLangualForm.UpdateFormLabels
#If DEBUG = False Then
        Try
#End If
#If DEBUG = False Then
        Catch ex As Exception
            Util.ExceptionAppend(ex)
            Throw ex
        End Try
#End If
    End Sub

    Public Sub PrintReport() Implements BaseFramework.View.IReportBuilderForm.PrintReport

    End Sub


    Public Sub ShowPdfReport() Implements BaseFramework.View.IReportBuilderForm.ShowPdfReport

    End Sub

    ''' <summary>
    ''' Returns the caller's stack unchanged, so calling it without an argument yields Nothing;
    ''' check for Nothing before pushing onto the result.
    ''' </summary>
    Public Function ValidateBase(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem) Implements IBoilerForm(Of DirectDryer).ValidateBase

        Return ValidationItems

    End Function

    ''' <summary>
    ''' Like ValidateBase, it gives back exactly the stack it was handed.
    ''' </summary>
    Public Function ValidateForm(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem) Implements IBoilerForm(Of DirectDryer).ValidateForm

        Return ValidationItems

    End Function


    ''' <summary>
    ''' Like ValidateBase, it returns its argument, which is Nothing by default.
    ''' </summary>
    Public Function ValidateProposed(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem) Implements IBoilerForm(Of DirectDryer).ValidateProposed

        Return ValidationItems

    End Function

#End Region

#Region "Constructors"
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Marks only this overload as outside CLS compliance, while the class as a whole stays
    ''' CLSCompliant(True).
    ''' </summary>
    <CLSCompliant(False)> _
    Public Sub New(ByVal Controller As ThermalEquipmentController)
        ' Chaining to Me.New() runs InitializeComponent first, so the designer controls exist
        ' before the controller is stored.
        Me.New()
        Me.mobjController = Controller
    End Sub
#End Region

End Class
End Namespace
